<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AegisLicensingWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AegisLicensingWizard))
        Me.Wizard1 = New DevComponents.DotNetBar.Wizard()
        Me.page_welcome = New DevComponents.DotNetBar.WizardPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ReadOnlyOptionSelector1 = New calmeZo.Aegis.UI.Controls.Licensing.ReadOnly.ReadOnlyOptionSelector()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.page_select_server = New DevComponents.DotNetBar.WizardPage()
        Me.ScanNetworkControlStep1 = New Aegis.FindServerControlStep()
        Me.page_connect = New DevComponents.DotNetBar.WizardPage()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_connecting_error_text = New DevComponents.DotNetBar.LabelX()
        Me.ConnectionDiagnosticsStep1 = New Aegis.ConnectionDiagnosticsStep()
        Me.page_checkout = New DevComponents.DotNetBar.WizardPage()
        Me.CheckoutStep1 = New Aegis.CheckoutStep()
        Me.page_results = New DevComponents.DotNetBar.WizardPage()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_results_error_text = New DevComponents.DotNetBar.LabelX()
        Me.CheckoutResultsStep1 = New Aegis.CheckoutResultsStep()
        Me.Wizard1.SuspendLayout()
        Me.page_welcome.SuspendLayout()
        Me.page_select_server.SuspendLayout()
        Me.page_connect.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.page_checkout.SuspendLayout()
        Me.page_results.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Wizard1
        '
        resources.ApplyResources(Me.Wizard1, "Wizard1")
        Me.Wizard1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Wizard1.FinishButtonTabIndex = 3
        '
        '
        '
        Me.Wizard1.FooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.Wizard1.FooterStyle.BackColorGradientAngle = 90
        Me.Wizard1.FooterStyle.BorderBottomWidth = 1
        Me.Wizard1.FooterStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.Wizard1.FooterStyle.BorderLeftWidth = 1
        Me.Wizard1.FooterStyle.BorderRightWidth = 1
        Me.Wizard1.FooterStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.Wizard1.FooterStyle.BorderTopColor = System.Drawing.SystemColors.Control
        Me.Wizard1.FooterStyle.BorderTopWidth = 1
        Me.Wizard1.FooterStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Wizard1.FooterStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.Wizard1.FooterStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Wizard1.HeaderCaptionFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        '
        '
        Me.Wizard1.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Wizard1.HeaderStyle.BackColorGradientAngle = 90
        Me.Wizard1.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.Wizard1.HeaderStyle.BorderBottomWidth = 1
        Me.Wizard1.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.Wizard1.HeaderStyle.BorderLeftWidth = 1
        Me.Wizard1.HeaderStyle.BorderRightWidth = 1
        Me.Wizard1.HeaderStyle.BorderTopWidth = 1
        Me.Wizard1.HeaderStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Wizard1.HeaderDescriptionFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Wizard1.HeaderDescriptionIndent = 16
        Me.Wizard1.HeaderImage = My.Resources.calmeZoLicensing_48x48
        Me.Wizard1.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.Wizard1.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Wizard1.LicenseKey = "LICENSE-KEY-PLACEHOLDER"
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.page_welcome, Me.page_select_server, Me.page_connect, Me.page_checkout, Me.page_results})
        '
        'page_welcome
        '
        resources.ApplyResources(Me.page_welcome, "page_welcome")
        Me.page_welcome.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_welcome.BackButtonVisible = DevComponents.DotNetBar.eWizardButtonState.False
        Me.page_welcome.BackColor = System.Drawing.Color.White
        Me.page_welcome.CancelButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_welcome.CancelButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_welcome.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.page_welcome.Controls.Add(Me.Label3)
        Me.page_welcome.Controls.Add(Me.ReadOnlyOptionSelector1)
        Me.page_welcome.Controls.Add(Me.Label1)
        Me.page_welcome.Controls.Add(Me.Label2)
        Me.page_welcome.HelpButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_welcome.InteriorPage = False
        Me.page_welcome.Name = "page_welcome"
        Me.page_welcome.Style.BackColor = System.Drawing.Color.White
        Me.page_welcome.Style.BackgroundImage = My.Resources.calmeZoLicensing_128x128
        Me.page_welcome.Style.BackgroundImagePosition = DevComponents.DotNetBar.eStyleBackgroundImage.TopLeft
        Me.page_welcome.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_welcome.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_welcome.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Name = "Label3"
        '
        'ReadOnlyOptionSelector1
        '
        resources.ApplyResources(Me.ReadOnlyOptionSelector1, "ReadOnlyOptionSelector1")
        Me.ReadOnlyOptionSelector1.BackColor = System.Drawing.Color.Transparent
        Me.ReadOnlyOptionSelector1.Name = "ReadOnlyOptionSelector1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'page_select_server
        '
        resources.ApplyResources(Me.page_select_server, "page_select_server")
        Me.page_select_server.AntiAlias = False
        Me.page_select_server.CancelButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_select_server.CancelButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_select_server.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.page_select_server.Controls.Add(Me.ScanNetworkControlStep1)
        Me.page_select_server.HelpButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_select_server.Name = "page_select_server"
        Me.page_select_server.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_select_server.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_select_server.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ScanNetworkControlStep1
        '
        Me.ScanNetworkControlStep1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ScanNetworkControlStep1, "ScanNetworkControlStep1")
        Me.ScanNetworkControlStep1.Name = "ScanNetworkControlStep1"
        Me.ScanNetworkControlStep1.ServerType = Aegis.Licensing.LicensingEnums.ServerType.Local
        '
        'page_connect
        '
        resources.ApplyResources(Me.page_connect, "page_connect")
        Me.page_connect.AntiAlias = False
        Me.page_connect.CancelButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_connect.CancelButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_connect.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.page_connect.Controls.Add(Me.PanelEx2)
        Me.page_connect.Controls.Add(Me.ConnectionDiagnosticsStep1)
        Me.page_connect.HelpButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_connect.Name = "page_connect"
        Me.page_connect.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_connect.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_connect.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.lbl_connecting_error_text)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'lbl_connecting_error_text
        '
        Me.lbl_connecting_error_text.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_connecting_error_text.FontBold = True
        resources.ApplyResources(Me.lbl_connecting_error_text, "lbl_connecting_error_text")
        Me.lbl_connecting_error_text.Name = "lbl_connecting_error_text"
        Me.lbl_connecting_error_text.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_connecting_error_text.WordWrap = True
        '
        'ConnectionDiagnosticsStep1
        '
        resources.ApplyResources(Me.ConnectionDiagnosticsStep1, "ConnectionDiagnosticsStep1")
        Me.ConnectionDiagnosticsStep1.BackColor = System.Drawing.Color.Transparent
        Me.ConnectionDiagnosticsStep1.Name = "ConnectionDiagnosticsStep1"
        Me.ConnectionDiagnosticsStep1.OpenedInConnectionDiagnosisForm = False
        '
        'page_checkout
        '
        resources.ApplyResources(Me.page_checkout, "page_checkout")
        Me.page_checkout.AntiAlias = False
        Me.page_checkout.CancelButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_checkout.CancelButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_checkout.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.page_checkout.Controls.Add(Me.CheckoutStep1)
        Me.page_checkout.HelpButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False
        Me.page_checkout.HelpButtonVisible = DevComponents.DotNetBar.eWizardButtonState.False
        Me.page_checkout.Name = "page_checkout"
        Me.page_checkout.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_checkout.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_checkout.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'CheckoutStep1
        '
        Me.CheckoutStep1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CheckoutStep1, "CheckoutStep1")
        Me.CheckoutStep1.GlobalSettings = Nothing
        Me.CheckoutStep1.Name = "CheckoutStep1"
        '
        'page_results
        '
        resources.ApplyResources(Me.page_results, "page_results")
        Me.page_results.AntiAlias = False
        Me.page_results.CancelButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_results.CancelButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_results.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.page_results.Controls.Add(Me.PanelEx1)
        Me.page_results.Controls.Add(Me.CheckoutResultsStep1)
        Me.page_results.FinishButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_results.Name = "page_results"
        Me.page_results.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_results.NextButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.page_results.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_results.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.page_results.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.lbl_results_error_text)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'lbl_results_error_text
        '
        Me.lbl_results_error_text.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_results_error_text.FontBold = True
        resources.ApplyResources(Me.lbl_results_error_text, "lbl_results_error_text")
        Me.lbl_results_error_text.Name = "lbl_results_error_text"
        Me.lbl_results_error_text.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_results_error_text.WordWrap = True
        '
        'CheckoutResultsStep1
        '
        resources.ApplyResources(Me.CheckoutResultsStep1, "CheckoutResultsStep1")
        Me.CheckoutResultsStep1.BackColor = System.Drawing.Color.Transparent
        Me.CheckoutResultsStep1.Name = "CheckoutResultsStep1"
        '
        'AegisLicensingWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Wizard1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AegisLicensingWizard"
        Me.Wizard1.ResumeLayout(False)
        Me.page_welcome.ResumeLayout(False)
        Me.page_welcome.PerformLayout()
        Me.page_select_server.ResumeLayout(False)
        Me.page_connect.ResumeLayout(False)
        Me.page_connect.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.page_checkout.ResumeLayout(False)
        Me.page_results.ResumeLayout(False)
        Me.page_results.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Wizard1 As DevComponents.DotNetBar.Wizard
    Friend WithEvents page_welcome As DevComponents.DotNetBar.WizardPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents page_select_server As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ScanNetworkControlStep1 As Aegis.FindServerControlStep
    Friend WithEvents page_checkout As DevComponents.DotNetBar.WizardPage
    Friend WithEvents CheckoutStep1 As Aegis.CheckoutStep
    Friend WithEvents page_connect As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ConnectionDiagnosticsStep1 As Aegis.ConnectionDiagnosticsStep
    Friend WithEvents page_results As DevComponents.DotNetBar.WizardPage
    Friend WithEvents CheckoutResultsStep1 As Aegis.CheckoutResultsStep
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_connecting_error_text As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_results_error_text As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ReadOnlyOptionSelector1 As calmeZo.Aegis.UI.Controls.Licensing.ReadOnly.ReadOnlyOptionSelector
End Class
