<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CylindricalScaledDistanceSelectorControl
    Inherits CalteNor.AbstractUnitSelectorControl

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CylindricalScaledDistanceSelectorControl))
        Me.btn_imperial = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_metric = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'btn_imperial
        '
        resources.ApplyResources(Me.btn_imperial, "btn_imperial")
        Me.btn_imperial.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_imperial.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btn_imperial.Name = "btn_imperial"
        Me.btn_imperial.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_imperial.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Near
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        '
        'btn_metric
        '
        resources.ApplyResources(Me.btn_metric, "btn_metric")
        Me.btn_metric.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_metric.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btn_metric.Name = "btn_metric"
        Me.btn_metric.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_metric.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Near
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        '
        '
        '
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_imperial.FontBold = True
        Me.lbl_imperial.Name = "lbl_imperial"
        Me.lbl_imperial.PaddingBottom = 5
        Me.lbl_imperial.PaddingLeft = 5
        Me.lbl_imperial.PaddingRight = 5
        Me.lbl_imperial.PaddingTop = 5
        '
        'CylindricalScaledDistanceSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_imperial)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_metric)
        Me.Name = "CylindricalScaledDistanceSelectorControl"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_imperial As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_metric As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX

End Class
