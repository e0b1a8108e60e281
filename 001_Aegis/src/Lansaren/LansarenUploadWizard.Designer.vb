Namespace Lansaren
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LansarenUploadWizard
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LansarenUploadWizard))
        Me.LansarenWizard = New DevComponents.DotNetBar.Wizard()
        Me.LansarenWizardLoginPage = New DevComponents.DotNetBar.WizardPage()
        Me.LansarenLoginControl = New Aegis.Lansaren.Controls.LansarenLoginControl()
        Me.LansarenWizardExportPage = New DevComponents.DotNetBar.WizardPage()
        Me.ExportSelectRingsControl = New Aegis.Lansaren.Controls.ExportSelectRingsControl()
        Me.LansarenWizardResultsPage = New DevComponents.DotNetBar.WizardPage()
        Me.ExportResultsControl = New Aegis.Lansaren.Controls.ExportResultsControl()
        Me.LansarenWizard.SuspendLayout()
        Me.LansarenWizardLoginPage.SuspendLayout()
        Me.LansarenWizardExportPage.SuspendLayout()
        Me.LansarenWizardResultsPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'LansarenWizard
        '
        resources.ApplyResources(Me.LansarenWizard, "LansarenWizard")
        Me.LansarenWizard.BackColor = System.Drawing.SystemColors.Control
        Me.LansarenWizard.Cursor = System.Windows.Forms.Cursors.Default
        Me.LansarenWizard.FinishButtonTabIndex = 3
        '
        '
        '
        Me.LansarenWizard.FooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.LansarenWizard.FooterStyle.BackColorGradientAngle = 90
        Me.LansarenWizard.FooterStyle.BorderBottomWidth = 1
        Me.LansarenWizard.FooterStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.LansarenWizard.FooterStyle.BorderLeftWidth = 1
        Me.LansarenWizard.FooterStyle.BorderRightWidth = 1
        Me.LansarenWizard.FooterStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.LansarenWizard.FooterStyle.BorderTopColor = System.Drawing.SystemColors.Control
        Me.LansarenWizard.FooterStyle.BorderTopWidth = 1
        Me.LansarenWizard.FooterStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LansarenWizard.FooterStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.LansarenWizard.FooterStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.LansarenWizard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LansarenWizard.HeaderCaptionFont = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LansarenWizard.HeaderDescriptionFont = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LansarenWizard.HeaderDescriptionIndent = 16
        Me.LansarenWizard.HeaderImageVisible = False
        '
        '
        '
        Me.LansarenWizard.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LansarenWizard.HeaderStyle.BackColorGradientAngle = 90
        Me.LansarenWizard.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.LansarenWizard.HeaderStyle.BorderBottomWidth = 1
        Me.LansarenWizard.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.LansarenWizard.HeaderStyle.BorderLeftWidth = 1
        Me.LansarenWizard.HeaderStyle.BorderRightWidth = 1
        Me.LansarenWizard.HeaderStyle.BorderTopWidth = 1
        Me.LansarenWizard.HeaderStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LansarenWizard.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.LansarenWizard.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.LansarenWizard.HelpButtonVisible = False
        Me.LansarenWizard.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.LansarenWizard.Name = "LansarenWizard"
        Me.LansarenWizard.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.LansarenWizardLoginPage, Me.LansarenWizardExportPage, Me.LansarenWizardResultsPage})
        '
        'LansarenWizardLoginPage
        '
        resources.ApplyResources(Me.LansarenWizardLoginPage, "LansarenWizardLoginPage")
        Me.LansarenWizardLoginPage.AntiAlias = False
        Me.LansarenWizardLoginPage.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.LansarenWizardLoginPage.BackButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.LansarenWizardLoginPage.Controls.Add(Me.LansarenLoginControl)
        Me.LansarenWizardLoginPage.HelpButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.LansarenWizardLoginPage.Name = "LansarenWizardLoginPage"
        '
        '
        '
        Me.LansarenWizardLoginPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.LansarenWizardLoginPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.LansarenWizardLoginPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LansarenLoginControl
        '
        resources.ApplyResources(Me.LansarenLoginControl, "LansarenLoginControl")
        Me.LansarenLoginControl.Name = "LansarenLoginControl"
        '
        'LansarenWizardExportPage
        '
        resources.ApplyResources(Me.LansarenWizardExportPage, "LansarenWizardExportPage")
        Me.LansarenWizardExportPage.AntiAlias = False
        Me.LansarenWizardExportPage.Controls.Add(Me.ExportSelectRingsControl)
        Me.LansarenWizardExportPage.Name = "LansarenWizardExportPage"
        Me.LansarenWizardExportPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        '
        '
        '
        Me.LansarenWizardExportPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.LansarenWizardExportPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.LansarenWizardExportPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ExportSelectRingsControl
        '
        resources.ApplyResources(Me.ExportSelectRingsControl, "ExportSelectRingsControl")
        Me.ExportSelectRingsControl.Name = "ExportSelectRingsControl"
        '
        'LansarenWizardResultsPage
        '
        resources.ApplyResources(Me.LansarenWizardResultsPage, "LansarenWizardResultsPage")
        Me.LansarenWizardResultsPage.AntiAlias = False
        Me.LansarenWizardResultsPage.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.LansarenWizardResultsPage.BackButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.LansarenWizardResultsPage.CancelButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        Me.LansarenWizardResultsPage.Controls.Add(Me.ExportResultsControl)
        Me.LansarenWizardResultsPage.Name = "LansarenWizardResultsPage"
        Me.LansarenWizardResultsPage.NextButtonVisible = DevComponents.DotNetBar.eWizardButtonState.True
        '
        '
        '
        Me.LansarenWizardResultsPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.LansarenWizardResultsPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.LansarenWizardResultsPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ExportResultsControl
        '
        resources.ApplyResources(Me.ExportResultsControl, "ExportResultsControl")
        Me.ExportResultsControl.Name = "ExportResultsControl"
        '
        'LansarenUploadWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LansarenWizard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LansarenUploadWizard"
        Me.LansarenWizard.ResumeLayout(False)
        Me.LansarenWizardLoginPage.ResumeLayout(False)
        Me.LansarenWizardExportPage.ResumeLayout(False)
        Me.LansarenWizardResultsPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LansarenWizard As DevComponents.DotNetBar.Wizard
    Friend WithEvents LansarenWizardLoginPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents LansarenWizardExportPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents LansarenLoginControl As Aegis.Lansaren.Controls.LansarenLoginControl
    Friend WithEvents ExportSelectRingsControl As Aegis.Lansaren.Controls.ExportSelectRingsControl
    Friend WithEvents LansarenWizardResultsPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ExportResultsControl As Aegis.Lansaren.Controls.ExportResultsControl
End Class
End Namespace
