Imports DevComponents.DotNetBar.Controls

Namespace Views.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RingSetParametersControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingSetParametersControl))
        Me.ringSetSettingsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.openDrillRigDatabaseButton = New OpenDrillRigDatabaseButton()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.drillDirectionCombobox = New CalteNor.EnumerationComboBox()
        Me.lbl_header_overlays = New DevComponents.DotNetBar.LabelX()
        Me.offsetLineCombobox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.referenceLineCombobox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.stopeLimitCombobox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.DrillRigCombobox = New CalteNor.DrillRigComboBox()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.Label6 = New DevComponents.DotNetBar.LabelX()
        Me.Label2 = New DevComponents.DotNetBar.LabelX()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.ringSetNameTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label29 = New DevComponents.DotNetBar.LabelX()
        Me.newScenarioNamePanel = New DevComponents.DotNetBar.PanelEx()
        Me.Label31 = New DevComponents.DotNetBar.LabelX()
        Me.newScenarioNameTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.scenarioPanel = New DevComponents.DotNetBar.PanelEx()
        Me.Label30 = New DevComponents.DotNetBar.LabelX()
        Me.scenarioCombobox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.anglePanel = New DevComponents.DotNetBar.PanelEx()
        Me.DrillDirectionAngleTextbox = New CalteNor.AngleDisplayTextbox3()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.startEndAnglePanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.startAngleLabel = New DevComponents.DotNetBar.LabelX()
        Me.DrillDirectionEndAngleTextBox = New CalteNor.AngleDisplayTextbox3()
        Me.DrillDirectionStartAngleTextBox = New CalteNor.AngleDisplayTextbox3()
        Me.targetLinePanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.targetLineCombobox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ringSetSettingsPanel.SuspendLayout()
        Me.newScenarioNamePanel.SuspendLayout()
        Me.scenarioPanel.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.anglePanel.SuspendLayout()
        Me.startEndAnglePanel.SuspendLayout()
        Me.targetLinePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ringSetSettingsPanel
        '
        Me.ringSetSettingsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ringSetSettingsPanel.Controls.Add(Me.openDrillRigDatabaseButton)
        Me.ringSetSettingsPanel.Controls.Add(Me.LabelX3)
        Me.ringSetSettingsPanel.Controls.Add(Me.drillDirectionCombobox)
        Me.ringSetSettingsPanel.Controls.Add(Me.lbl_header_overlays)
        Me.ringSetSettingsPanel.Controls.Add(Me.offsetLineCombobox)
        Me.ringSetSettingsPanel.Controls.Add(Me.referenceLineCombobox)
        Me.ringSetSettingsPanel.Controls.Add(Me.stopeLimitCombobox)
        Me.ringSetSettingsPanel.Controls.Add(Me.DrillRigCombobox)
        Me.ringSetSettingsPanel.Controls.Add(Me.Label3)
        Me.ringSetSettingsPanel.Controls.Add(Me.Label6)
        Me.ringSetSettingsPanel.Controls.Add(Me.Label2)
        Me.ringSetSettingsPanel.Controls.Add(Me.Label4)
        Me.ringSetSettingsPanel.Controls.Add(Me.LabelX1)
        Me.ringSetSettingsPanel.Controls.Add(Me.ringSetNameTextbox)
        Me.ringSetSettingsPanel.Controls.Add(Me.Label29)
        Me.ringSetSettingsPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.ringSetSettingsPanel, "ringSetSettingsPanel")
        Me.ringSetSettingsPanel.Name = "ringSetSettingsPanel"
        Me.ringSetSettingsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ringSetSettingsPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.ringSetSettingsPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.ringSetSettingsPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.ringSetSettingsPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.ringSetSettingsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ringSetSettingsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ringSetSettingsPanel.Style.GradientAngle = 90
        '
        'openDrillRigDatabaseButton
        '
        resources.ApplyResources(Me.openDrillRigDatabaseButton, "openDrillRigDatabaseButton")
        Me.openDrillRigDatabaseButton.Name = "openDrillRigDatabaseButton"
        Me.openDrillRigDatabaseButton.TabStop = False
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'drillDirectionCombobox
        '
        resources.ApplyResources(Me.drillDirectionCombobox, "drillDirectionCombobox")
        Me.drillDirectionCombobox.DisplayMember = "Description"
        Me.drillDirectionCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.drillDirectionCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drillDirectionCombobox.ExcludedEnums = Nothing
        Me.drillDirectionCombobox.FormattingEnabled = True
        Me.drillDirectionCombobox.Name = "drillDirectionCombobox"
        Me.drillDirectionCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'lbl_header_overlays
        '
        resources.ApplyResources(Me.lbl_header_overlays, "lbl_header_overlays")
        Me.lbl_header_overlays.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_header_overlays.Name = "lbl_header_overlays"
        '
        'offsetLineCombobox
        '
        resources.ApplyResources(Me.offsetLineCombobox, "offsetLineCombobox")
        Me.offsetLineCombobox.DisplayMember = "Description"
        Me.offsetLineCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.offsetLineCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.offsetLineCombobox.FormattingEnabled = True
        Me.offsetLineCombobox.Name = "offsetLineCombobox"
        Me.offsetLineCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'referenceLineCombobox
        '
        resources.ApplyResources(Me.referenceLineCombobox, "referenceLineCombobox")
        Me.referenceLineCombobox.DisplayMember = "Description"
        Me.referenceLineCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.referenceLineCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.referenceLineCombobox.FormattingEnabled = True
        Me.referenceLineCombobox.Name = "referenceLineCombobox"
        Me.referenceLineCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'stopeLimitCombobox
        '
        resources.ApplyResources(Me.stopeLimitCombobox, "stopeLimitCombobox")
        Me.stopeLimitCombobox.DisplayMember = "Description"
        Me.stopeLimitCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.stopeLimitCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.stopeLimitCombobox.FormattingEnabled = True
        Me.stopeLimitCombobox.Name = "stopeLimitCombobox"
        Me.stopeLimitCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'DrillRigCombobox
        '
        resources.ApplyResources(Me.DrillRigCombobox, "DrillRigCombobox")
        Me.DrillRigCombobox.DisplayMember = "Description"
        Me.DrillRigCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.DrillRigCombobox.DropDownHeight = 250
        Me.DrillRigCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DrillRigCombobox.DropDownWidth = 300
        Me.DrillRigCombobox.FormattingEnabled = True
        Me.DrillRigCombobox.InitialValueHighlight = True
        Me.DrillRigCombobox.Name = "DrillRigCombobox"
        Me.DrillRigCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.DrillRigCombobox.UseCustomBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label3.Name = "Label3"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label6.Name = "Label6"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label2.Name = "Label2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label4.Name = "Label4"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'ringSetNameTextbox
        '
        resources.ApplyResources(Me.ringSetNameTextbox, "ringSetNameTextbox")
        '
        '
        '
        Me.ringSetNameTextbox.Border.Class = "TextBoxBorder"
        Me.ringSetNameTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ringSetNameTextbox.Name = "ringSetNameTextbox"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label29.Name = "Label29"
        '
        'newScenarioNamePanel
        '
        Me.newScenarioNamePanel.CanvasColor = System.Drawing.Color.Transparent
        Me.newScenarioNamePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.newScenarioNamePanel.Controls.Add(Me.Label31)
        Me.newScenarioNamePanel.Controls.Add(Me.newScenarioNameTextbox)
        Me.newScenarioNamePanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.newScenarioNamePanel, "newScenarioNamePanel")
        Me.newScenarioNamePanel.Name = "newScenarioNamePanel"
        Me.newScenarioNamePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.newScenarioNamePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.newScenarioNamePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.newScenarioNamePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.newScenarioNamePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.newScenarioNamePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.newScenarioNamePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.newScenarioNamePanel.Style.GradientAngle = 90
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label31.Name = "Label31"
        '
        'newScenarioNameTextbox
        '
        resources.ApplyResources(Me.newScenarioNameTextbox, "newScenarioNameTextbox")
        '
        '
        '
        Me.newScenarioNameTextbox.Border.Class = "TextBoxBorder"
        Me.newScenarioNameTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.newScenarioNameTextbox.Name = "newScenarioNameTextbox"
        '
        'scenarioPanel
        '
        Me.scenarioPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.scenarioPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.scenarioPanel.Controls.Add(Me.Label30)
        Me.scenarioPanel.Controls.Add(Me.scenarioCombobox)
        Me.scenarioPanel.Controls.Add(Me.LabelX2)
        Me.scenarioPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.scenarioPanel, "scenarioPanel")
        Me.scenarioPanel.Name = "scenarioPanel"
        Me.scenarioPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.scenarioPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.scenarioPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.scenarioPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.scenarioPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.scenarioPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.scenarioPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.scenarioPanel.Style.GradientAngle = 90
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label30.Name = "Label30"
        '
        'scenarioCombobox
        '
        resources.ApplyResources(Me.scenarioCombobox, "scenarioCombobox")
        Me.scenarioCombobox.DisplayMember = "Description"
        Me.scenarioCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.scenarioCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.scenarioCombobox.FormattingEnabled = True
        Me.scenarioCombobox.Name = "scenarioCombobox"
        Me.scenarioCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.PanelEx1.Controls.Add(Me.anglePanel)
        Me.PanelEx1.Controls.Add(Me.startEndAnglePanel)
        Me.PanelEx1.Controls.Add(Me.targetLinePanel)
        Me.PanelEx1.Controls.Add(Me.ringSetSettingsPanel)
        Me.PanelEx1.Controls.Add(Me.newScenarioNamePanel)
        Me.PanelEx1.Controls.Add(Me.scenarioPanel)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(150, Byte)
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BackColor2.Alpha = CType(150, Byte)
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'anglePanel
        '
        Me.anglePanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.anglePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.anglePanel.Controls.Add(Me.DrillDirectionAngleTextbox)
        Me.anglePanel.Controls.Add(Me.LabelX6)
        Me.anglePanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.anglePanel, "anglePanel")
        Me.anglePanel.Name = "anglePanel"
        Me.anglePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.anglePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.anglePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.anglePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.anglePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.anglePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.anglePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.anglePanel.Style.GradientAngle = 90
        '
        'DrillDirectionAngleTextbox
        '
        resources.ApplyResources(Me.DrillDirectionAngleTextbox, "DrillDirectionAngleTextbox")
        Me.DrillDirectionAngleTextbox.AngularConvention = Nothing
        Me.DrillDirectionAngleTextbox.IgnoreAngularConverter = False
        Me.DrillDirectionAngleTextbox.IsDumpConvention = False
        Me.DrillDirectionAngleTextbox.Name = "DrillDirectionAngleTextbox"
        Me.DrillDirectionAngleTextbox.RoundingProvider = Nothing
        Me.DrillDirectionAngleTextbox.Value = 0R
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'startEndAnglePanel
        '
        Me.startEndAnglePanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.startEndAnglePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.startEndAnglePanel.Controls.Add(Me.LabelX5)
        Me.startEndAnglePanel.Controls.Add(Me.startAngleLabel)
        Me.startEndAnglePanel.Controls.Add(Me.DrillDirectionEndAngleTextBox)
        Me.startEndAnglePanel.Controls.Add(Me.DrillDirectionStartAngleTextBox)
        Me.startEndAnglePanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.startEndAnglePanel, "startEndAnglePanel")
        Me.startEndAnglePanel.Name = "startEndAnglePanel"
        Me.startEndAnglePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.startEndAnglePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.startEndAnglePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.startEndAnglePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.startEndAnglePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.startEndAnglePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.startEndAnglePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.startEndAnglePanel.Style.GradientAngle = 90
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'startAngleLabel
        '
        resources.ApplyResources(Me.startAngleLabel, "startAngleLabel")
        Me.startAngleLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.startAngleLabel.Name = "startAngleLabel"
        '
        'DrillDirectionEndAngleTextBox
        '
        resources.ApplyResources(Me.DrillDirectionEndAngleTextBox, "DrillDirectionEndAngleTextBox")
        Me.DrillDirectionEndAngleTextBox.AngularConvention = Nothing
        Me.DrillDirectionEndAngleTextBox.IgnoreAngularConverter = False
        Me.DrillDirectionEndAngleTextBox.IsDumpConvention = False
        Me.DrillDirectionEndAngleTextBox.Name = "DrillDirectionEndAngleTextBox"
        Me.DrillDirectionEndAngleTextBox.RoundingProvider = Nothing
        Me.DrillDirectionEndAngleTextBox.Value = 0R
        '
        'DrillDirectionStartAngleTextBox
        '
        resources.ApplyResources(Me.DrillDirectionStartAngleTextBox, "DrillDirectionStartAngleTextBox")
        Me.DrillDirectionStartAngleTextBox.AngularConvention = Nothing
        Me.DrillDirectionStartAngleTextBox.IgnoreAngularConverter = False
        Me.DrillDirectionStartAngleTextBox.IsDumpConvention = False
        Me.DrillDirectionStartAngleTextBox.Name = "DrillDirectionStartAngleTextBox"
        Me.DrillDirectionStartAngleTextBox.RoundingProvider = Nothing
        Me.DrillDirectionStartAngleTextBox.Value = 0R
        '
        'targetLinePanel
        '
        Me.targetLinePanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.targetLinePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.targetLinePanel.Controls.Add(Me.LabelX4)
        Me.targetLinePanel.Controls.Add(Me.targetLineCombobox)
        Me.targetLinePanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.targetLinePanel, "targetLinePanel")
        Me.targetLinePanel.Name = "targetLinePanel"
        Me.targetLinePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.targetLinePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.targetLinePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.targetLinePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.targetLinePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.targetLinePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.targetLinePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.targetLinePanel.Style.GradientAngle = 90
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'targetLineCombobox
        '
        resources.ApplyResources(Me.targetLineCombobox, "targetLineCombobox")
        Me.targetLineCombobox.DisplayMember = "Description"
        Me.targetLineCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.targetLineCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.targetLineCombobox.FormattingEnabled = True
        Me.targetLineCombobox.Name = "targetLineCombobox"
        Me.targetLineCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'RingSetParametersControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "RingSetParametersControl"
        Me.ringSetSettingsPanel.ResumeLayout(False)
        Me.ringSetSettingsPanel.PerformLayout()
        Me.newScenarioNamePanel.ResumeLayout(False)
        Me.newScenarioNamePanel.PerformLayout()
        Me.scenarioPanel.ResumeLayout(False)
        Me.scenarioPanel.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.anglePanel.ResumeLayout(False)
        Me.anglePanel.PerformLayout()
        Me.startEndAnglePanel.ResumeLayout(False)
        Me.startEndAnglePanel.PerformLayout()
        Me.targetLinePanel.ResumeLayout(False)
        Me.targetLinePanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ringSetSettingsPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_header_overlays As DevComponents.DotNetBar.LabelX
    Friend WithEvents offsetLineCombobox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents referenceLineCombobox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents stopeLimitCombobox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents DrillRigCombobox As CalteNor.DrillRigComboBox
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ringSetNameTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label29 As DevComponents.DotNetBar.LabelX
    Friend WithEvents newScenarioNamePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label31 As DevComponents.DotNetBar.LabelX
    Friend WithEvents newScenarioNameTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents scenarioPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label30 As DevComponents.DotNetBar.LabelX
    Friend WithEvents scenarioCombobox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents drillDirectionCombobox As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents startEndAnglePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents startAngleLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents DrillDirectionEndAngleTextBox As CalteNor.AngleDisplayTextbox3
    Friend WithEvents DrillDirectionStartAngleTextBox As CalteNor.AngleDisplayTextbox3
    Friend WithEvents targetLinePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents targetLineCombobox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents anglePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DrillDirectionAngleTextbox As CalteNor.AngleDisplayTextbox3
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents openDrillRigDatabaseButton As OpenDrillRigDatabaseButton
End Class
End Namespace
