<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AegisLicensingConnectionDiagnosisForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AegisLicensingConnectionDiagnosisForm))
        Me.Wizard1 = New DevComponents.DotNetBar.Wizard()
        Me.DiagnosticResultsPage = New DevComponents.DotNetBar.WizardPage()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_text = New DevComponents.DotNetBar.LabelX()
        Me.CheckoutResultsStep = New CheckoutResultsStep()
        Me.panel_licenses_header = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ConnectionDiagnosticsStep = New ConnectionDiagnosticsStep()
        Me.Wizard1.SuspendLayout()
        Me.DiagnosticResultsPage.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.panel_licenses_header.SuspendLayout()
        Me.SuspendLayout()
        '
        'Wizard1
        '
        Me.Wizard1.BackButtonWidth = 65
        resources.ApplyResources(Me.Wizard1, "Wizard1")
        Me.Wizard1.CancelButtonWidth = 65
        Me.Wizard1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Wizard1.FinishButtonTabIndex = 3
        Me.Wizard1.FinishButtonWidth = 160
        Me.Wizard1.FooterHeight = 37
        Me.Wizard1.FooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.Wizard1.FooterStyle.BackColorGradientAngle = 90
        Me.Wizard1.FooterStyle.BorderBottomWidth = 1
        Me.Wizard1.FooterStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.Wizard1.FooterStyle.BorderLeftWidth = 1
        Me.Wizard1.FooterStyle.BorderRightWidth = 1
        Me.Wizard1.FooterStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Wizard1.FooterStyle.BorderTopColor = System.Drawing.SystemColors.Control
        Me.Wizard1.FooterStyle.BorderTopWidth = 1
        Me.Wizard1.FooterStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Wizard1.FooterStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.Wizard1.FooterStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.Wizard1.HeaderCaptionFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Wizard1.HeaderDescriptionFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Wizard1.HeaderDescriptionIndent = 21
        Me.Wizard1.HeaderHeight = 52
        Me.Wizard1.HeaderImage = My.Resources.Resources.calmeZoLicensing_32x32
        Me.Wizard1.HeaderImageSize = New System.Drawing.Size(43, 38)
        Me.Wizard1.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Wizard1.HeaderStyle.BackColorGradientAngle = 90
        Me.Wizard1.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Wizard1.HeaderStyle.BorderBottomWidth = 1
        Me.Wizard1.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.Wizard1.HeaderStyle.BorderLeftWidth = 1
        Me.Wizard1.HeaderStyle.BorderRightWidth = 1
        Me.Wizard1.HeaderStyle.BorderTopWidth = 1
        Me.Wizard1.HeaderStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Wizard1.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.Wizard1.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.Wizard1.HeaderTitleIndent = 21
        Me.Wizard1.HelpButtonWidth = 80
        Me.Wizard1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.NextButtonWidth = 65
        Me.Wizard1.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.DiagnosticResultsPage})
        '
        'DiagnosticResultsPage
        '
        resources.ApplyResources(Me.DiagnosticResultsPage, "DiagnosticResultsPage")
        Me.DiagnosticResultsPage.AntiAlias = False
        Me.DiagnosticResultsPage.BackButtonVisible = DevComponents.DotNetBar.eWizardButtonState.[True]
        Me.DiagnosticResultsPage.CancelButtonVisible = DevComponents.DotNetBar.eWizardButtonState.[True]
        Me.DiagnosticResultsPage.Controls.Add(Me.PanelEx1)
        Me.DiagnosticResultsPage.Controls.Add(Me.CheckoutResultsStep)
        Me.DiagnosticResultsPage.Controls.Add(Me.panel_licenses_header)
        Me.DiagnosticResultsPage.Controls.Add(Me.ConnectionDiagnosticsStep)
        Me.DiagnosticResultsPage.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[False]
        Me.DiagnosticResultsPage.HelpButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[True]
        Me.DiagnosticResultsPage.Name = "DiagnosticResultsPage"
        Me.DiagnosticResultsPage.NextButtonVisible = DevComponents.DotNetBar.eWizardButtonState.[True]
        '
        '
        '
        Me.DiagnosticResultsPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DiagnosticResultsPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DiagnosticResultsPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.lbl_error_text)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'lbl_error_text
        '
        '
        '
        '
        Me.lbl_error_text.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error_text.FontBold = True
        resources.ApplyResources(Me.lbl_error_text, "lbl_error_text")
        Me.lbl_error_text.Name = "lbl_error_text"
        Me.lbl_error_text.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_error_text.WordWrap = True
        '
        'CheckoutResultsStep
        '
        resources.ApplyResources(Me.CheckoutResultsStep, "CheckoutResultsStep")
        Me.CheckoutResultsStep.BackColor = System.Drawing.Color.Transparent
        Me.CheckoutResultsStep.Name = "CheckoutResultsStep"
        '
        'panel_licenses_header
        '
        resources.ApplyResources(Me.panel_licenses_header, "panel_licenses_header")
        Me.panel_licenses_header.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_licenses_header.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_licenses_header.Controls.Add(Me.LabelX3)
        Me.panel_licenses_header.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_licenses_header.Name = "panel_licenses_header"
        Me.panel_licenses_header.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_licenses_header.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_licenses_header.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_licenses_header.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_licenses_header.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_licenses_header.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_licenses_header.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.panel_licenses_header.Style.GradientAngle = 90
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.FontBold = True
        Me.LabelX3.Name = "LabelX3"
        '
        'ConnectionDiagnosticsStep
        '
        resources.ApplyResources(Me.ConnectionDiagnosticsStep, "ConnectionDiagnosticsStep")
        Me.ConnectionDiagnosticsStep.BackColor = System.Drawing.Color.Transparent
        Me.ConnectionDiagnosticsStep.Name = "ConnectionDiagnosticsStep"
        Me.ConnectionDiagnosticsStep.OpenedInConnectionDiagnosisForm = False
        '
        'AegisLicensingConnectionDiagnosisForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Wizard1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AegisLicensingConnectionDiagnosisForm"
        Me.Wizard1.ResumeLayout(False)
        Me.DiagnosticResultsPage.ResumeLayout(False)
        Me.DiagnosticResultsPage.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_licenses_header.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Wizard1 As DevComponents.DotNetBar.Wizard
    Friend WithEvents DiagnosticResultsPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents CheckoutResultsStep As CheckoutResultsStep
    Friend WithEvents ConnectionDiagnosticsStep As ConnectionDiagnosticsStep
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_licenses_header As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_error_text As DevComponents.DotNetBar.LabelX
End Class
