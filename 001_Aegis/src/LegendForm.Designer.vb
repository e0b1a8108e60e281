<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LegendForm
    Inherits Aegis.ChildFormSuperClass

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Beachten Sie: Der folgende Prozeduraufruf ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LegendForm))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.AddNewEntryButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteSelectedEntryButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.legendGrid2 = New CalteNor.AwesomeSupergrid()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_DropDown = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_TrailingZero = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_decrease_digits = New SmallDecreaseDecimalButtonItem()
        Me.btn_increase_digits = New SmallIncreaseDecimalButtonItem()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'AddNewEntryButton
        '
        Me.AddNewEntryButton.BeginGroup = True
        Me.AddNewEntryButton.Image = My.Resources.Resources.cells_row_add_32x32
        Me.AddNewEntryButton.Name = "AddNewEntryButton"
        Me.AddNewEntryButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddNewEntryButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddNewEntryButton.SuperTooltip"), resources.GetString("AddNewEntryButton.SuperTooltip1"), resources.GetString("AddNewEntryButton.SuperTooltip2"), My.Resources.Resources.cells_row_add_32x32, CType(resources.GetObject("AddNewEntryButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("AddNewEntryButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.AddNewEntryButton, "AddNewEntryButton")
        '
        'DeleteSelectedEntryButton
        '
        Me.DeleteSelectedEntryButton.Image = My.Resources.Resources.cells_row_delete_32x32
        Me.DeleteSelectedEntryButton.Name = "DeleteSelectedEntryButton"
        Me.DeleteSelectedEntryButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.DeleteSelectedEntryButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("DeleteSelectedEntryButton.SuperTooltip"), resources.GetString("DeleteSelectedEntryButton.SuperTooltip1"), resources.GetString("DeleteSelectedEntryButton.SuperTooltip2"), My.Resources.Resources.cells_row_delete_32x32, CType(resources.GetObject("DeleteSelectedEntryButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("DeleteSelectedEntryButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.DeleteSelectedEntryButton, "DeleteSelectedEntryButton")
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.legendGrid2)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OKButton)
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
        'legendGrid2
        '
        resources.ApplyResources(Me.legendGrid2, "legendGrid2")
        Me.legendGrid2.DisplayedDigits = 1
        Me.legendGrid2.DisplayTrailingZeros = True
        Me.legendGrid2.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.legendGrid2.isProjectMetric = True
        Me.legendGrid2.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.legendGrid2.Name = "legendGrid2"
        Me.legendGrid2.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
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
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_DropDown, Me.btn_decrease_digits, Me.btn_increase_digits, Me.AddNewEntryButton, Me.DeleteSelectedEntryButton})
        Me.RibbonBar1.ItemSpacing = 3
        Me.RibbonBar1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleVisible = False
        '
        'btn_DropDown
        '
        Me.btn_DropDown.AutoExpandOnClick = True
        Me.btn_DropDown.BeginGroup = True
        Me.btn_DropDown.Image = My.Resources.Resources.settings_options_24x24
        Me.btn_DropDown.Name = "btn_DropDown"
        Me.btn_DropDown.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_TrailingZero})
        resources.ApplyResources(Me.btn_DropDown, "btn_DropDown")
        '
        'btn_TrailingZero
        '
        Me.btn_TrailingZero.AutoCheckOnClick = True
        Me.btn_TrailingZero.Checked = True
        Me.btn_TrailingZero.Name = "btn_TrailingZero"
        resources.ApplyResources(Me.btn_TrailingZero, "btn_TrailingZero")
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.BeginGroup = True
        Me.btn_decrease_digits.IconSize = SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.IconSize = SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        '
        'LegendForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.RibbonBar1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LegendForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents AddNewEntryButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteSelectedEntryButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents legendGrid2 As CalteNor.AwesomeSupergrid
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_DropDown As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_TrailingZero As DevComponents.DotNetBar.ButtonItem
End Class
