<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DelimitedDoubleUnitInput
    Inherits Global.System.Windows.Forms.UserControl

    'UserControl-Overrides Dispose om de komponentenlijst op te schonen.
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

    'Vereist voor de Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DelimitedDoubleUnitInput))
        Me.input_textbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.unitsLabel = New DevComponents.DotNetBar.LabelX()
        Me.PushButton = New DevComponents.DotNetBar.ButtonX()
        Me.PanelDoubleInput = New DevComponents.DotNetBar.PanelEx()
        Me.WarningPictureBox = New System.Windows.Forms.PictureBox()
        Me.unitsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.DropDownButton = New DevComponents.DotNetBar.ButtonX()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.DropDownControlContainer = New DevComponents.DotNetBar.ControlContainerItem()
        Me.AbstractUnitSelectorControl1 = New CalteNor.AbstractUnitSelectorControl()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelDoubleInput.SuspendLayout()
        CType(Me.WarningPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.unitsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'input_textbox
        '
        Me.input_textbox.AutoSelectAll = True
        Me.input_textbox.Border.Class = "TextBoxBorder"
        Me.input_textbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.input_textbox, "input_textbox")
        Me.input_textbox.IsEnterInputKey = True
        Me.input_textbox.Name = "input_textbox"
        Me.input_textbox.PreventEnterBeep = True
        '
        'unitsLabel
        '
        Me.unitsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.unitsLabel, "unitsLabel")
        Me.unitsLabel.Name = "unitsLabel"
        Me.unitsLabel.PaddingBottom = 1
        Me.unitsLabel.PaddingLeft = 5
        '
        'PushButton
        '
        Me.PushButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.PushButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        resources.ApplyResources(Me.PushButton, "PushButton")
        Me.PushButton.Image = Global.CalteNor.My.Resources.Resources.calc_value_using_grid_16x16
        Me.PushButton.Name = "PushButton"
        Me.PushButton.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.PushButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PushButton.TabStop = False
        '
        'PanelDoubleInput
        '
        resources.ApplyResources(Me.PanelDoubleInput, "PanelDoubleInput")
        Me.PanelDoubleInput.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelDoubleInput.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelDoubleInput.Controls.Add(Me.WarningPictureBox)
        Me.PanelDoubleInput.Controls.Add(Me.input_textbox)
        Me.PanelDoubleInput.Controls.Add(Me.unitsPanel)
        Me.PanelDoubleInput.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelDoubleInput.Name = "PanelDoubleInput"
        Me.PanelDoubleInput.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDoubleInput.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelDoubleInput.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelDoubleInput.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelDoubleInput.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelDoubleInput.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelDoubleInput.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelDoubleInput.Style.GradientAngle = 90
        '
        'WarningPictureBox
        '
        Me.WarningPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.WarningPictureBox.Image = Global.CalteNor.My.Resources.Resources.error_14x14
        resources.ApplyResources(Me.WarningPictureBox, "WarningPictureBox")
        Me.WarningPictureBox.Name = "WarningPictureBox"
        Me.WarningPictureBox.TabStop = False
        '
        'unitsPanel
        '
        Me.unitsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.unitsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.unitsPanel.Controls.Add(Me.unitsLabel)
        Me.unitsPanel.Controls.Add(Me.DropDownButton)
        Me.unitsPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.unitsPanel, "unitsPanel")
        Me.unitsPanel.Name = "unitsPanel"
        Me.unitsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.unitsPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.unitsPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.unitsPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.unitsPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.unitsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.unitsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.unitsPanel.Style.GradientAngle = 90
        '
        'DropDownButton
        '
        Me.DropDownButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.DropDownButton.AutoExpandOnClick = True
        Me.DropDownButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        resources.ApplyResources(Me.DropDownButton, "DropDownButton")
        Me.DropDownButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.DropDownButton.Name = "DropDownButton"
        Me.DropDownButton.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.DropDownButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.DropDownButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.DropDownButton.SymbolColor = System.Drawing.Color.Black
        Me.DropDownButton.SymbolSize = 7.0!
        Me.DropDownButton.TabStop = False
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DropDownControlContainer})
        Me.ItemContainer1.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'DropDownControlContainer
        '
        Me.DropDownControlContainer.AllowItemResize = True
        Me.DropDownControlContainer.Control = Me.AbstractUnitSelectorControl1
        Me.DropDownControlContainer.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.DropDownControlContainer.Name = "DropDownControlContainer"
        resources.ApplyResources(Me.DropDownControlContainer, "DropDownControlContainer")
        '
        'AbstractUnitSelectorControl1
        '
        resources.ApplyResources(Me.AbstractUnitSelectorControl1, "AbstractUnitSelectorControl1")
        Me.AbstractUnitSelectorControl1.Name = "AbstractUnitSelectorControl1"
        Me.AbstractUnitSelectorControl1.SelectedUnitIndex = 0
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.HoverDelayMultiplier = 1
        Me.SuperTooltip1.IgnoreFormActiveState = True
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.SuperTooltip1.MaximumWidth = 400
        '
        'DelimitedDoubleUnitInput
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PushButton)
        Me.Controls.Add(Me.PanelDoubleInput)
        Me.Controls.Add(Me.AbstractUnitSelectorControl1)
        Me.Name = "DelimitedDoubleUnitInput"
        Me.PanelDoubleInput.ResumeLayout(False)
        CType(Me.WarningPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.unitsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents input_textbox As DevComponents.DotNetBar.Controls.TextBoxX

    Friend WithEvents unitsLabel As DevComponents.DotNetBar.LabelX

    Friend WithEvents PushButton As DevComponents.DotNetBar.ButtonX

    Friend WithEvents PanelDoubleInput As DevComponents.DotNetBar.PanelEx

    Friend WithEvents WarningPictureBox As System.Windows.Forms.PictureBox

    Friend WithEvents unitsPanel As DevComponents.DotNetBar.PanelEx

    Friend WithEvents DropDownButton As DevComponents.DotNetBar.ButtonX

    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer

    Friend WithEvents DropDownControlContainer As DevComponents.DotNetBar.ControlContainerItem

    Friend WithEvents AbstractUnitSelectorControl1 As CalteNor.AbstractUnitSelectorControl

    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

End Class
