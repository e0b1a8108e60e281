<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeshPropertiesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeshPropertiesForm))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.StromaGridProperties = New CalteNor.StromaGrid()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.StromaGridProperties)
        Me.PanelEx1.Controls.Add(Me.okButton)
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
        'StromaGridProperties
        '
        resources.ApplyResources(Me.StromaGridProperties, "StromaGridProperties")
        Me.StromaGridProperties.DisplayBaseUnits = False
        Me.StromaGridProperties.MainTitle = ""
        Me.StromaGridProperties.MaxNumberOfGroups = 4
        Me.StromaGridProperties.Name = "StromaGridProperties"
        Me.StromaGridProperties.PreventNonNumericPaste = False
        Me.StromaGridProperties.RetainEmptyEntries = False
        '
        'okButton
        '
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'MeshPropertiesForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MeshPropertiesForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents StromaGridProperties As CalteNor.StromaGrid
End Class
