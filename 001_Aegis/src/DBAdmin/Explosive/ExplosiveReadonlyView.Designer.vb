Namespace DBAdmin.Explosive
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExplosiveReadonlyView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExplosiveReadonlyView))
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.SelectedExplosiveView1 = New Aegis.SelectedExplosiveView()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItemWithBasicControlUnitSelection()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.btn_pattern_calculator = New Aegis.SmallPatternCalculatorButtonItem()
        Me.btn_save_to_db = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.btn_ok)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.SelectedExplosiveView1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'SelectedExplosiveView1
        '
        resources.ApplyResources(Me.SelectedExplosiveView1, "SelectedExplosiveView1")
        Me.SelectedExplosiveView1.DisplayUnitSelector = False
        Me.SelectedExplosiveView1.IsNothingSelected = False
        Me.SelectedExplosiveView1.IsProjectMetric = True
        Me.SelectedExplosiveView1.Name = "SelectedExplosiveView1"
        Me.SelectedExplosiveView1.TabStop = False
        Me.SelectedExplosiveView1.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.None
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_pattern_calculator, Me.btn_save_to_db, Me.btn_help})
        Me.Bar1.ItemSpacing = 5
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'btn_options
        '
        Me.btn_options.AutoExpandOnClick = True
        Me.btn_options.ChartLabel = "Options"
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowUnitSelectors = False
        Me.btn_options.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.None
        '
        'btn_copy
        '
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
        Me.btn_copy.UseSuperTooltip = False
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        Me.btn_increase_digits.UseSuperTooltip = False
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.IconSize = Aegis.SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        Me.btn_decrease_digits.UseSuperTooltip = False
        '
        'btn_pattern_calculator
        '
        Me.btn_pattern_calculator.BeginGroup = True
        Me.btn_pattern_calculator.Name = "btn_pattern_calculator"
        resources.ApplyResources(Me.btn_pattern_calculator, "btn_pattern_calculator")
        '
        'btn_save_to_db
        '
        Me.btn_save_to_db.BeginGroup = True
        Me.btn_save_to_db.Image = Global.Aegis.My.Resources.Resources.explosive_add_16x16
        Me.btn_save_to_db.Name = "btn_save_to_db"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save_to_db, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save_to_db.SuperTooltip"), resources.GetString("btn_save_to_db.SuperTooltip1"), resources.GetString("btn_save_to_db.SuperTooltip2"), Global.Aegis.My.Resources.Resources.explosive_database_add_48x48, CType(resources.GetObject("btn_save_to_db.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_save_to_db.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_help
        '
        Me.btn_help.BeginGroup = True
        Me.btn_help.Name = "btn_help"
        Me.btn_help.UseSuperTooltip = False
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAC49A5C87EA"
        '
        'ExplosiveReadonlyView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.Bar1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExplosiveReadonlyView"
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents SelectedExplosiveView1 As Aegis.SelectedExplosiveView
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_copy As Aegis.SmallCopyMenuButtonItem
    Friend WithEvents btn_increase_digits As Aegis.SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As Aegis.SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_help As Aegis.SmallHelpButtonItem
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_pattern_calculator As Aegis.SmallPatternCalculatorButtonItem
    Friend WithEvents btn_options As Aegis.SmallSettingsMenuButtonItemWithBasicControlUnitSelection
    Friend WithEvents btn_save_to_db As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
End Namespace
