<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Naming", "CA1726")> _
Partial Class DoubleUnitInput3
    Inherits System.Windows.Forms.UserControl


    'UserControl overrides dispose to clean up the component list.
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
        Me.PanelDoubleInput = New DevComponents.DotNetBar.PanelEx()
        Me.WarningPictureBox = New System.Windows.Forms.PictureBox()
        Me.input_textbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.unitsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.unitsLabel = New DevComponents.DotNetBar.LabelX()
        Me.DropDownButton = New DevComponents.DotNetBar.ButtonX()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.PushButton = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.DropDownControlContainer = New DevComponents.DotNetBar.ControlContainerItem()
        Me.AbstractUnitSelectorControl1 = New CalteNor.AbstractUnitSelectorControl()
        Me.PanelDoubleInput.SuspendLayout()
        CType(Me.WarningPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.unitsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDoubleInput
        '
        Me.PanelDoubleInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDoubleInput.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelDoubleInput.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelDoubleInput.Controls.Add(Me.WarningPictureBox)
        Me.PanelDoubleInput.Controls.Add(Me.input_textbox)
        Me.PanelDoubleInput.Controls.Add(Me.unitsPanel)
        Me.PanelDoubleInput.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelDoubleInput.Location = New System.Drawing.Point(30, 0)
        Me.PanelDoubleInput.Name = "PanelDoubleInput"
        Me.PanelDoubleInput.Size = New System.Drawing.Size(165, 20)
        Me.PanelDoubleInput.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDoubleInput.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelDoubleInput.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelDoubleInput.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelDoubleInput.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelDoubleInput.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelDoubleInput.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelDoubleInput.Style.GradientAngle = 90
        Me.PanelDoubleInput.TabIndex = 0
        '
        'WarningPictureBox
        '
        Me.WarningPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.WarningPictureBox.Image = Global.CalteNor.My.Resources.Resources.error_14x14
        Me.WarningPictureBox.Location = New System.Drawing.Point(3, 3)
        Me.WarningPictureBox.Name = "ErrorProvider"
        Me.WarningPictureBox.Padding = New System.Windows.Forms.Padding(1)
        Me.WarningPictureBox.Size = New System.Drawing.Size(14, 14)
        Me.WarningPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.WarningPictureBox.TabIndex = 16
        Me.WarningPictureBox.TabStop = False
        Me.WarningPictureBox.Visible = False
        '
        'input_textbox
        '
        Me.input_textbox.AutoSelectAll = True
        Me.input_textbox.Border.Class = "TextBoxBorder"
        Me.input_textbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.input_textbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.input_textbox.IsEnterInputKey = True
        Me.input_textbox.Location = New System.Drawing.Point(0, 0)
        Me.input_textbox.Name = "input_textbox"
        Me.input_textbox.PreventEnterBeep = True
        Me.input_textbox.Size = New System.Drawing.Size(128, 20)
        Me.input_textbox.TabIndex = 0
        Me.input_textbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'unitsPanel
        '
        Me.unitsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.unitsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.unitsPanel.Controls.Add(Me.unitsLabel)
        Me.unitsPanel.Controls.Add(Me.DropDownButton)
        Me.unitsPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.unitsPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.unitsPanel.Location = New System.Drawing.Point(128, 0)
        Me.unitsPanel.Name = "unitsPanel"
        Me.unitsPanel.Padding = New System.Windows.Forms.Padding(0, 2, 2, 2)
        Me.unitsPanel.Size = New System.Drawing.Size(37, 20)
        Me.unitsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.unitsPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.unitsPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.unitsPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.unitsPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.unitsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.unitsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.unitsPanel.Style.GradientAngle = 90
        Me.unitsPanel.TabIndex = 6
        '
        'unitsLabel
        '
        Me.unitsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.unitsLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.unitsLabel.Location = New System.Drawing.Point(0, 2)
        Me.unitsLabel.Name = "unitsLabel"
        Me.unitsLabel.PaddingBottom = 1
        Me.unitsLabel.PaddingLeft = 5
        Me.unitsLabel.Size = New System.Drawing.Size(22, 16)
        Me.unitsLabel.TabIndex = 1
        '
        'DropDownButton
        '
        Me.DropDownButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.DropDownButton.AutoExpandOnClick = True
        Me.DropDownButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.DropDownButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.DropDownButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.DropDownButton.Location = New System.Drawing.Point(22, 2)
        Me.DropDownButton.Name = "DropDownButton"
        Me.DropDownButton.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.DropDownButton.Size = New System.Drawing.Size(13, 16)
        Me.DropDownButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.DropDownButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.DropDownButton.SymbolColor = System.Drawing.Color.Black
        Me.DropDownButton.SymbolSize = 7.0!
        Me.DropDownButton.TabIndex = 2
        Me.DropDownButton.TabStop = False
        Me.DropDownButton.Visible = False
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
        'PushButton
        '
        Me.PushButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.PushButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.PushButton.Enabled = False
        Me.PushButton.Image = Global.CalteNor.My.Resources.Resources.calc_value_using_grid_16x16
        Me.PushButton.Location = New System.Drawing.Point(0, 0)
        Me.PushButton.Name = "m_PushButton"
        Me.PushButton.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.PushButton.Size = New System.Drawing.Size(22, 20)
        Me.PushButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PushButton.TabIndex = 1
        Me.PushButton.TabStop = False
        Me.PushButton.Visible = False
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Office2003)
        Me.SuperTooltip1.HoverDelayMultiplier = 1
        Me.SuperTooltip1.IgnoreFormActiveState = True
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.SuperTooltip1.MaximumWidth = 400
        '
        'DropDownControlContainer
        '
        Me.DropDownControlContainer.AllowItemResize = True
        Me.DropDownControlContainer.Control = Me.AbstractUnitSelectorControl1
        Me.DropDownControlContainer.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.DropDownControlContainer.Name = "DropDownControlContainer"
        Me.DropDownControlContainer.Text = ""
        '
        'AbstractUnitSelectorControl1
        '
        Me.AbstractUnitSelectorControl1.Location = New System.Drawing.Point(3, 3)
        Me.AbstractUnitSelectorControl1.Name = "AbstractUnitSelectorControl"
        Me.AbstractUnitSelectorControl1.SelectedUnitIndex = 0
        Me.AbstractUnitSelectorControl1.Size = New System.Drawing.Size(48, 18)
        Me.AbstractUnitSelectorControl1.TabIndex = 21
        '
        'DoubleUnitInput3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PushButton)
        Me.Controls.Add(Me.PanelDoubleInput)
        Me.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.MinimumSize = New System.Drawing.Size(0, 20)
        Me.Name = "DoubleUnitInput3"
        Me.Size = New System.Drawing.Size(195, 20)
        Me.PanelDoubleInput.ResumeLayout(False)
        CType(Me.WarningPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.unitsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelDoubleInput As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PushButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents unitsPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents WarningPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents unitsLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents DropDownButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents DropDownControlContainer As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents AbstractUnitSelectorControl1 As CalteNor.AbstractUnitSelectorControl
    Friend WithEvents input_textbox As DevComponents.DotNetBar.Controls.TextBoxX

End Class
