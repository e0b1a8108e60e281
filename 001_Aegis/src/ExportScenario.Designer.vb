<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportScenario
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
        Dim resources As System.ComponentModel.ComponentResourceManager
        resources = New System.ComponentModel.ComponentResourceManager(GetType(ExportScenario))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.FilePathTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.BrowseButton = New DevComponents.DotNetBar.ButtonX()
        Me.ImperialRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.MetricRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OkButton)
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
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.LabelX1)
        Me.GroupPanel1.Controls.Add(Me.FilePathTextbox)
        Me.GroupPanel1.Controls.Add(Me.BrowseButton)
        Me.GroupPanel1.Controls.Add(Me.ImperialRadioButton)
        Me.GroupPanel1.Controls.Add(Me.MetricRadioButton)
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
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel1, CType(resources.GetObject("GroupPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'FilePathTextbox
        '
        resources.ApplyResources(Me.FilePathTextbox, "FilePathTextbox")
        Me.FilePathTextbox.Border.Class = "TextBoxBorder"
        Me.FilePathTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FilePathTextbox.ButtonCustom.DisplayPosition = CInt(resources.GetObject("FilePathTextbox.ButtonCustom.DisplayPosition"))
        Me.FilePathTextbox.ButtonCustom.Image = CType(resources.GetObject("FilePathTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.FilePathTextbox.ButtonCustom.Text = resources.GetString("FilePathTextbox.ButtonCustom.Text")
        Me.FilePathTextbox.ButtonCustom.Tooltip = resources.GetString("FilePathTextbox.ButtonCustom.Tooltip")
        Me.FilePathTextbox.ButtonCustom2.DisplayPosition = CInt(resources.GetObject("FilePathTextbox.ButtonCustom2.DisplayPosition"))
        Me.FilePathTextbox.ButtonCustom2.Image = CType(resources.GetObject("FilePathTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.FilePathTextbox.ButtonCustom2.Text = resources.GetString("FilePathTextbox.ButtonCustom2.Text")
        Me.FilePathTextbox.ButtonCustom2.Tooltip = resources.GetString("FilePathTextbox.ButtonCustom2.Tooltip")
        Me.FilePathTextbox.Name = "FilePathTextbox"
        Me.FilePathTextbox.PreventEnterBeep = True
        Me.FilePathTextbox.ReadOnly = True
        Me.SuperTooltip1.SetSuperTooltip(Me.FilePathTextbox, CType(resources.GetObject("FilePathTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'BrowseButton
        '
        resources.ApplyResources(Me.BrowseButton, "BrowseButton")
        Me.BrowseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BrowseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.BrowseButton, CType(resources.GetObject("BrowseButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ImperialRadioButton
        '
        resources.ApplyResources(Me.ImperialRadioButton, "ImperialRadioButton")
        Me.ImperialRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ImperialRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.ImperialRadioButton.Name = "ImperialRadioButton"
        Me.ImperialRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.ImperialRadioButton, CType(resources.GetObject("ImperialRadioButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'MetricRadioButton
        '
        resources.ApplyResources(Me.MetricRadioButton, "MetricRadioButton")
        Me.MetricRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetricRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.MetricRadioButton.Checked = True
        Me.MetricRadioButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MetricRadioButton.CheckValue = "Y"
        Me.MetricRadioButton.Name = "MetricRadioButton"
        Me.MetricRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.MetricRadioButton, CType(resources.GetObject("MetricRadioButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.Cancel_Button, CType(resources.GetObject("Cancel_Button.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'OkButton
        '
        resources.ApplyResources(Me.OkButton, "OkButton")
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.OkButton, CType(resources.GetObject("OkButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'ExportScenario
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportScenario"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Private WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Private WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents ImperialRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents MetricRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents FilePathTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents BrowseButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
