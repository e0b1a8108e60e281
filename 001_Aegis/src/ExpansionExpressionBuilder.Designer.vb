<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ExpansionExpressionBuilder
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExpansionExpressionBuilder))
        Dim ChartXy1 As DevComponents.DotNetBar.Charts.ChartXy = New DevComponents.DotNetBar.Charts.ChartXy()
        Dim Background1 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim ChartSeries1 As DevComponents.DotNetBar.Charts.ChartSeries = New DevComponents.DotNetBar.Charts.ChartSeries()
        Dim SeriesPoint1 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint2 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint3 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint4 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint5 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint6 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint7 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint8 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint9 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint10 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim Background2 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background3 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor1 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Thickness1 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness()
        Dim Padding1 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background4 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor2 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Thickness2 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness()
        Dim Padding2 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background5 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor3 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Thickness3 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness()
        Dim Padding3 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Padding4 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim ChartTitle1 As DevComponents.DotNetBar.Charts.ChartTitle = New DevComponents.DotNetBar.Charts.ChartTitle()
        Dim Padding5 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background6 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background7 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background8 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background9 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background10 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background11 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background12 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background13 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar3 = New DevComponents.DotNetBar.RibbonBar()
        Me.ImportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SelectFileRibbonBar = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.FileComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.NewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SaveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ButtonClearSelection = New System.Windows.Forms.Button()
        Me.ButtonPasteInput = New System.Windows.Forms.Button()
        Me.ButtonRemoveRow = New System.Windows.Forms.Button()
        Me.ButtonCutInput = New System.Windows.Forms.Button()
        Me.ButtonCopyInput = New System.Windows.Forms.Button()
        Me.InputGrid = New CalteNor.StromaGrid()
        Me.PreviewGrid = New CalteNor.StromaGrid()
        Me.cTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.bTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.aTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.ExpressionTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ChartControl1 = New DevComponents.DotNetBar.Charts.ChartControl()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.CopyButton = New DevComponents.DotNetBar.ButtonX()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.RibbonClientPanel1.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel1.SuspendLayout()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonClientPanel1
        '
        Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel1)
        resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
        Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
        Me.RibbonClientPanel1.Style.Class = "RibbonBar"
        Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar3)
        Me.RibbonPanel1.Controls.Add(Me.SelectFileRibbonBar)
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonBar3
        '
        Me.RibbonBar3.AutoOverflowEnabled = False
        Me.RibbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar3, "RibbonBar3")
        Me.RibbonBar3.DragDropSupport = True
        Me.RibbonBar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ImportButton, Me.ExportButton})
        Me.RibbonBar3.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar3.Name = "RibbonBar3"
        Me.RibbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar3.TabStop = False
        Me.RibbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'ImportButton
        '
        Me.ImportButton.Image = My.Resources.import_from_csv_32x32
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ImportButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ImportButton.SuperTooltip"), resources.GetString("ImportButton.SuperTooltip1"), resources.GetString("ImportButton.SuperTooltip2"), My.Resources.import_from_csv_32x32, CType(resources.GetObject("ImportButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ImportButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.ImportButton, "ImportButton")
        '
        'ExportButton
        '
        Me.ExportButton.Image = My.Resources.export_to_csv_32x32
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ExportButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ExportButton.SuperTooltip"), resources.GetString("ExportButton.SuperTooltip1"), resources.GetString("ExportButton.SuperTooltip2"), My.Resources.export_to_csv_32x32, CType(resources.GetObject("ExportButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ExportButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.ExportButton, "ExportButton")
        '
        'SelectFileRibbonBar
        '
        Me.SelectFileRibbonBar.AutoOverflowEnabled = True
        Me.SelectFileRibbonBar.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectFileRibbonBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectFileRibbonBar.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.SelectFileRibbonBar, "SelectFileRibbonBar")
        Me.SelectFileRibbonBar.DragDropSupport = True
        Me.SelectFileRibbonBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1, Me.NewButton, Me.SaveButton})
        Me.SelectFileRibbonBar.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SelectFileRibbonBar.Name = "SelectFileRibbonBar"
        Me.SelectFileRibbonBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SelectFileRibbonBar.TabStop = False
        Me.SelectFileRibbonBar.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectFileRibbonBar.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectFileRibbonBar.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.FileComboBox})
        Me.ItemContainer1.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'FileComboBox
        '
        Me.FileComboBox.ComboWidth = 315
        Me.FileComboBox.DropDownHeight = 106
        Me.FileComboBox.DropDownWidth = 315
        Me.FileComboBox.Name = "FileComboBox"
        Me.SuperTooltip1.SetSuperTooltip(Me.FileComboBox, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("FileComboBox.SuperTooltip"), resources.GetString("FileComboBox.SuperTooltip1"), resources.GetString("FileComboBox.SuperTooltip2"), My.Resources.folder_open_32x32, CType(resources.GetObject("FileComboBox.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("FileComboBox.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'NewButton
        '
        Me.NewButton.Image = My.Resources.document_new_32x32
        Me.NewButton.Name = "NewButton"
        Me.NewButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.NewButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("NewButton.SuperTooltip"), resources.GetString("NewButton.SuperTooltip1"), resources.GetString("NewButton.SuperTooltip2"), My.Resources.document_new_32x32, CType(resources.GetObject("NewButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("NewButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.NewButton, "NewButton")
        '
        'SaveButton
        '
        Me.SaveButton.Enabled = False
        Me.SaveButton.Image = My.Resources.save_32x32
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.SaveButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("SaveButton.SuperTooltip"), resources.GetString("SaveButton.SuperTooltip1"), resources.GetString("SaveButton.SuperTooltip2"), My.Resources.save_32x32, CType(resources.GetObject("SaveButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("SaveButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.SaveButton, "SaveButton")
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.Transparent
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.formula_20x105
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox1, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("PictureBox1.SuperTooltip"), resources.GetString("PictureBox1.SuperTooltip1"), resources.GetString("PictureBox1.SuperTooltip2"), My.Resources.function_32x32, CType(resources.GetObject("PictureBox1.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("PictureBox1.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.PictureBox1.TabStop = False
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.ButtonClearSelection)
        Me.GroupPanel1.Controls.Add(Me.ButtonPasteInput)
        Me.GroupPanel1.Controls.Add(Me.ButtonRemoveRow)
        Me.GroupPanel1.Controls.Add(Me.ButtonCutInput)
        Me.GroupPanel1.Controls.Add(Me.ButtonCopyInput)
        Me.GroupPanel1.Controls.Add(Me.InputGrid)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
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
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonClearSelection
        '
        Me.ButtonClearSelection.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.ButtonClearSelection, "ButtonClearSelection")
        Me.ButtonClearSelection.Image = My.Resources.cells_erase_16x16
        Me.ButtonClearSelection.Name = "ButtonClearSelection"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonClearSelection, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonClearSelection.SuperTooltip"), resources.GetString("ButtonClearSelection.SuperTooltip1"), resources.GetString("ButtonClearSelection.SuperTooltip2"), My.Resources.cells_erase_32x32, CType(resources.GetObject("ButtonClearSelection.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonClearSelection.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonClearSelection.UseVisualStyleBackColor = True
        '
        'ButtonPasteInput
        '
        Me.ButtonPasteInput.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.ButtonPasteInput, "ButtonPasteInput")
        Me.ButtonPasteInput.Image = My.Resources.clipboard_paste_16x16
        Me.ButtonPasteInput.Name = "ButtonPasteInput"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonPasteInput, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonPasteInput.SuperTooltip"), resources.GetString("ButtonPasteInput.SuperTooltip1"), resources.GetString("ButtonPasteInput.SuperTooltip2"), My.Resources.clipboard_paste_32x23, CType(resources.GetObject("ButtonPasteInput.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonPasteInput.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonPasteInput.UseVisualStyleBackColor = True
        '
        'ButtonRemoveRow
        '
        Me.ButtonRemoveRow.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.ButtonRemoveRow, "ButtonRemoveRow")
        Me.ButtonRemoveRow.Image = My.Resources.cells_row_delete_16x16
        Me.ButtonRemoveRow.Name = "ButtonRemoveRow"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonRemoveRow, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonRemoveRow.SuperTooltip"), resources.GetString("ButtonRemoveRow.SuperTooltip1"), resources.GetString("ButtonRemoveRow.SuperTooltip2"), My.Resources.cells_row_delete_32x32, CType(resources.GetObject("ButtonRemoveRow.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonRemoveRow.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonRemoveRow.UseVisualStyleBackColor = True
        '
        'ButtonCutInput
        '
        Me.ButtonCutInput.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.ButtonCutInput, "ButtonCutInput")
        Me.ButtonCutInput.Image = My.Resources.clipboard_cut
        Me.ButtonCutInput.Name = "ButtonCutInput"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonCutInput, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonCutInput.SuperTooltip"), resources.GetString("ButtonCutInput.SuperTooltip1"), resources.GetString("ButtonCutInput.SuperTooltip2"), My.Resources.clipboard_cut_32x32, CType(resources.GetObject("ButtonCutInput.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonCutInput.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonCutInput.UseVisualStyleBackColor = True
        '
        'ButtonCopyInput
        '
        Me.ButtonCopyInput.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.ButtonCopyInput, "ButtonCopyInput")
        Me.ButtonCopyInput.Image = My.Resources.clipboard_copy
        Me.ButtonCopyInput.Name = "ButtonCopyInput"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonCopyInput, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonCopyInput.SuperTooltip"), resources.GetString("ButtonCopyInput.SuperTooltip1"), resources.GetString("ButtonCopyInput.SuperTooltip2"), My.Resources.clipboard_copy_32x32, CType(resources.GetObject("ButtonCopyInput.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonCopyInput.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.ButtonCopyInput.UseVisualStyleBackColor = True
        '
        'InputGrid
        '
        resources.ApplyResources(Me.InputGrid, "InputGrid")
        Me.InputGrid.DisplayBaseUnits = False
        Me.InputGrid.MainTitle = ""
        Me.InputGrid.MaxNumberOfGroups = 4
        Me.InputGrid.Name = "InputGrid"
        Me.InputGrid.PreventNonNumericPaste = False
        Me.InputGrid.RetainEmptyEntries = False
        Me.SuperTooltip1.SetSuperTooltip(Me.InputGrid, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("InputGrid.SuperTooltip"), resources.GetString("InputGrid.SuperTooltip1"), resources.GetString("InputGrid.SuperTooltip2"), My.Resources.cells_row_add_32x32, CType(resources.GetObject("InputGrid.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("InputGrid.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'PreviewGrid
        '
        resources.ApplyResources(Me.PreviewGrid, "PreviewGrid")
        Me.PreviewGrid.BackColor = System.Drawing.Color.Transparent
        Me.PreviewGrid.DisplayBaseUnits = False
        Me.PreviewGrid.MainTitle = ""
        Me.PreviewGrid.MaxNumberOfGroups = 4
        Me.PreviewGrid.Name = "PreviewGrid"
        Me.PreviewGrid.PreventNonNumericPaste = False
        Me.PreviewGrid.RetainEmptyEntries = False
        '
        'cTextbox
        '
        Me.cTextbox.KeyPressEventHandler = Nothing
        resources.ApplyResources(Me.cTextbox, "cTextbox")
        Me.cTextbox.Name = "cTextbox"
        Me.cTextbox.PasteEventHandler = Nothing
        Me.cTextbox.ReadOnly = True
        Me.cTextbox.ValidatingEventHandler = Nothing
        '
        'bTextbox
        '
        Me.bTextbox.KeyPressEventHandler = Nothing
        resources.ApplyResources(Me.bTextbox, "bTextbox")
        Me.bTextbox.Name = "bTextbox"
        Me.bTextbox.PasteEventHandler = Nothing
        Me.bTextbox.ReadOnly = True
        Me.bTextbox.ValidatingEventHandler = Nothing
        '
        'aTextBox
        '
        Me.aTextBox.KeyPressEventHandler = Nothing
        resources.ApplyResources(Me.aTextBox, "aTextBox")
        Me.aTextBox.Name = "aTextBox"
        Me.aTextBox.PasteEventHandler = Nothing
        Me.aTextBox.ReadOnly = True
        Me.aTextBox.ValidatingEventHandler = Nothing
        '
        'LabelX6
        '
        Me.LabelX6.BackColor = System.Drawing.Color.Transparent
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'LabelX5
        '
        Me.LabelX5.BackColor = System.Drawing.Color.Transparent
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX4
        '
        Me.LabelX4.BackColor = System.Drawing.Color.Transparent
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'ExpressionTextbox
        '
        resources.ApplyResources(Me.ExpressionTextbox, "ExpressionTextbox")
        Me.ExpressionTextbox.KeyPressEventHandler = Nothing
        Me.ExpressionTextbox.Name = "ExpressionTextbox"
        Me.ExpressionTextbox.PasteEventHandler = Nothing
        Me.ExpressionTextbox.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpressionTextbox, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ExpressionTextbox.SuperTooltip"), resources.GetString("ExpressionTextbox.SuperTooltip1"), resources.GetString("ExpressionTextbox.SuperTooltip2"), My.Resources.function_32x32, CType(resources.GetObject("ExpressionTextbox.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ExpressionTextbox.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.ExpressionTextbox.ValidatingEventHandler = Nothing
        '
        'LabelX3
        '
        Me.LabelX3.BackColor = System.Drawing.Color.Transparent
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'ChartControl1
        '
        resources.ApplyResources(Me.ChartControl1, "ChartControl1")
        Me.ChartControl1.BackColor = System.Drawing.Color.Transparent
        ChartXy1.AxisX.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
        ChartXy1.AxisX.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
        ChartXy1.AxisX.Title.Name = Nothing
        ChartXy1.AxisY.AxisAlignment = DevComponents.DotNetBar.Charts.AxisAlignment.Far
        ChartXy1.AxisY.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
        ChartXy1.AxisY.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
        ChartXy1.AxisY.Title.Name = Nothing
        ChartXy1.ChartCrosshair.CrosshairLabelMode = DevComponents.DotNetBar.Charts.CrosshairLabelMode.NearestSeries
        Background1.Color1 = System.Drawing.Color.White
        ChartXy1.ChartCrosshair.CrosshairVisualStyle.Background = Background1
        ChartXy1.ChartCrosshair.HighlightPoints = True
        ChartXy1.ChartCrosshair.ShowCrosshairLabels = True
        ChartXy1.ChartCrosshair.ShowValueXLabels = True
        ChartXy1.ChartCrosshair.ShowValueXLine = True
        ChartXy1.ChartCrosshair.ShowValueYLabels = True
        ChartXy1.ChartCrosshair.ShowValueYLine = True
        ChartSeries1.CrosshairHighlightPoints = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        ChartSeries1.EmptyValues = Nothing
        ChartSeries1.Name = "chartSeries1"
        SeriesPoint1.ValueX = 0.0R
        SeriesPoint1.ValueY = New Object() {18.0R}
        SeriesPoint2.ValueX = 1.0R
        SeriesPoint2.ValueY = New Object() {2.0R}
        SeriesPoint3.ValueX = 2.0R
        SeriesPoint3.ValueY = New Object() {39.0R}
        SeriesPoint4.ValueX = 3.0R
        SeriesPoint4.ValueY = New Object() {49.0R}
        SeriesPoint5.ValueX = 4.0R
        SeriesPoint5.ValueY = New Object() {39.0R}
        SeriesPoint6.ValueX = 5.0R
        SeriesPoint6.ValueY = New Object() {19.0R}
        SeriesPoint7.ValueX = 6.0R
        SeriesPoint7.ValueY = New Object() {6.0R}
        SeriesPoint8.ValueX = 7.0R
        SeriesPoint8.ValueY = New Object() {30.0R}
        SeriesPoint9.ValueX = 8.0R
        SeriesPoint9.ValueY = New Object() {29.0R}
        SeriesPoint10.ValueX = 9.0R
        SeriesPoint10.ValueY = New Object() {20.0R}
        ChartSeries1.SeriesPoints.Add(SeriesPoint1)
        ChartSeries1.SeriesPoints.Add(SeriesPoint2)
        ChartSeries1.SeriesPoints.Add(SeriesPoint3)
        ChartSeries1.SeriesPoints.Add(SeriesPoint4)
        ChartSeries1.SeriesPoints.Add(SeriesPoint5)
        ChartSeries1.SeriesPoints.Add(SeriesPoint6)
        ChartSeries1.SeriesPoints.Add(SeriesPoint7)
        ChartSeries1.SeriesPoints.Add(SeriesPoint8)
        ChartSeries1.SeriesPoints.Add(SeriesPoint9)
        ChartSeries1.SeriesPoints.Add(SeriesPoint10)
        ChartSeries1.SeriesType = DevComponents.DotNetBar.Charts.SeriesType.Line
        ChartXy1.ChartSeries.Add(ChartSeries1)
        Background2.Color1 = System.Drawing.Color.Yellow
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Background = Background2
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Size = New System.Drawing.Size(15, 15)
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Type = DevComponents.DotNetBar.Charts.PointMarkerType.Ellipse
        Background3.Color1 = System.Drawing.Color.White
        ChartXy1.ChartVisualStyle.Background = Background3
        BorderColor1.Bottom = System.Drawing.Color.Black
        BorderColor1.Left = System.Drawing.Color.Black
        BorderColor1.Right = System.Drawing.Color.Black
        BorderColor1.Top = System.Drawing.Color.Black
        ChartXy1.ChartVisualStyle.BorderColor = BorderColor1
        Thickness1.Bottom = 1
        Thickness1.Left = 1
        Thickness1.Right = 1
        Thickness1.Top = 1
        ChartXy1.ChartVisualStyle.BorderThickness = Thickness1
        Padding1.Bottom = 6
        Padding1.Left = 6
        Padding1.Right = 6
        Padding1.Top = 6
        ChartXy1.ChartVisualStyle.Padding = Padding1
        Background4.Color1 = System.Drawing.Color.White
        ChartXy1.ContainerVisualStyles.Default.Background = Background4
        BorderColor2.Bottom = System.Drawing.Color.DimGray
        BorderColor2.Left = System.Drawing.Color.DimGray
        BorderColor2.Right = System.Drawing.Color.DimGray
        BorderColor2.Top = System.Drawing.Color.DimGray
        ChartXy1.ContainerVisualStyles.Default.BorderColor = BorderColor2
        Thickness2.Bottom = 1
        Thickness2.Left = 1
        Thickness2.Right = 1
        Thickness2.Top = 1
        ChartXy1.ContainerVisualStyles.Default.BorderThickness = Thickness2
        ChartXy1.ContainerVisualStyles.Default.DropShadow.Enabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        Padding2.Bottom = 6
        Padding2.Left = 6
        Padding2.Right = 6
        Padding2.Top = 6
        ChartXy1.ContainerVisualStyles.Default.Padding = Padding2
        ChartXy1.Legend.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.TopLeft
        ChartXy1.Legend.AlignVerticalItems = True
        Background5.Color1 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Background = Background5
        BorderColor3.Bottom = System.Drawing.Color.Black
        BorderColor3.Left = System.Drawing.Color.Black
        BorderColor3.Right = System.Drawing.Color.Black
        BorderColor3.Top = System.Drawing.Color.Black
        ChartXy1.Legend.ChartLegendVisualStyles.Default.BorderColor = BorderColor3
        Thickness3.Bottom = 1
        Thickness3.Left = 1
        Thickness3.Right = 1
        Thickness3.Top = 1
        ChartXy1.Legend.ChartLegendVisualStyles.Default.BorderThickness = Thickness3
        Padding3.Bottom = 8
        Padding3.Left = 8
        Padding3.Right = 8
        Padding3.Top = 8
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Margin = Padding3
        Padding4.Bottom = 4
        Padding4.Left = 4
        Padding4.Right = 4
        Padding4.Top = 4
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Padding = Padding4
        ChartXy1.Legend.Direction = DevComponents.DotNetBar.Charts.Direction.LeftToRight
        ChartXy1.Legend.MaxHorizontalPct = 75.0R
        ChartXy1.Legend.Placement = DevComponents.DotNetBar.Charts.Placement.Outside
        ChartXy1.Legend.Visible = True
        ChartXy1.Name = "chartXy1"
        ChartTitle1.ChartTitleVisualStyle.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.MiddleCenter
        ChartTitle1.ChartTitleVisualStyle.Font = New System.Drawing.Font("Arial", 16.0!)
        Padding5.Bottom = 8
        Padding5.Left = 8
        Padding5.Right = 8
        Padding5.Top = 8
        ChartTitle1.ChartTitleVisualStyle.Padding = Padding5
        ChartTitle1.ChartTitleVisualStyle.TextColor = System.Drawing.Color.Navy
        ChartTitle1.Name = "chartTitle1"
        ChartTitle1.Text = ""
        ChartTitle1.Visible = False
        ChartTitle1.XyAlignment = DevComponents.DotNetBar.Charts.XyAlignment.Top
        ChartXy1.Titles.Add(ChartTitle1)
        Me.ChartControl1.ChartPanel.ChartContainers.Add(ChartXy1)
        Me.ChartControl1.ChartPanel.Legend.Visible = False
        Me.ChartControl1.ChartPanel.Name = ""
        Background6.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ArrowBackground = Background6
        Background7.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ThumbBackground = Background7
        Background8.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background8
        Background9.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background9
        Background10.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ArrowBackground = Background10
        Background11.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ThumbBackground = Background11
        Background12.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background12
        Background13.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background13
        Me.ChartControl1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ChartControl1.Name = "ChartControl1"
        Me.SuperTooltip1.SetSuperTooltip(Me.ChartControl1, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ChartControl1.SuperTooltip"), resources.GetString("ChartControl1.SuperTooltip1"), resources.GetString("ChartControl1.SuperTooltip2"), CType(resources.GetObject("ChartControl1.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ChartControl1.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ChartControl1.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.Transparent
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'CopyButton
        '
        Me.CopyButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.CopyButton, "CopyButton")
        Me.CopyButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CopyButton.Image = My.Resources.clipboard_copy
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.CopyButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("CopyButton.SuperTooltip"), resources.GetString("CopyButton.SuperTooltip1"), resources.GetString("CopyButton.SuperTooltip2"), My.Resources.clipboard_copy_32x32, CType(resources.GetObject("CopyButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("CopyButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Controls.Add(Me.Cancel_Button)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel1)
        Me.GradientPanel1.Controls.Add(Me.LabelX1)
        Me.GradientPanel1.Controls.Add(Me.OKButton)
        Me.GradientPanel1.Controls.Add(Me.LabelX3)
        Me.GradientPanel1.Controls.Add(Me.ExpressionTextbox)
        Me.GradientPanel1.Controls.Add(Me.ChartControl1)
        Me.GradientPanel1.Controls.Add(Me.PictureBox1)
        Me.GradientPanel1.Controls.Add(Me.LabelX4)
        Me.GradientPanel1.Controls.Add(Me.LabelX2)
        Me.GradientPanel1.Controls.Add(Me.LabelX5)
        Me.GradientPanel1.Controls.Add(Me.PreviewGrid)
        Me.GradientPanel1.Controls.Add(Me.CopyButton)
        Me.GradientPanel1.Controls.Add(Me.cTextbox)
        Me.GradientPanel1.Controls.Add(Me.aTextBox)
        Me.GradientPanel1.Controls.Add(Me.LabelX6)
        Me.GradientPanel1.Controls.Add(Me.bTextbox)
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'ExpansionExpressionBuilder
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.Controls.Add(Me.GradientPanel1)
        Me.Controls.Add(Me.RibbonClientPanel1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExpansionExpressionBuilder"
        Me.RibbonClientPanel1.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel1.ResumeLayout(False)
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#Region "Private UI Controls"

    Friend WithEvents ExpressionTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ChartControl1 As DevComponents.DotNetBar.Charts.ChartControl
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents CopyButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Private WithEvents RibbonClientPanel1 As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Private WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBar3 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents SelectFileRibbonBar As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents cTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents bTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents aTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents SaveButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents InputGrid As CalteNor.StromaGrid
    Friend WithEvents ImportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PreviewGrid As CalteNor.StromaGrid
    Friend WithEvents FileComboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ButtonCopyInput As System.Windows.Forms.Button
    Friend WithEvents ButtonCutInput As System.Windows.Forms.Button
    Friend WithEvents ButtonPasteInput As System.Windows.Forms.Button
    Friend WithEvents ButtonClearSelection As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveRow As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents NewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel

#End Region

End Class
