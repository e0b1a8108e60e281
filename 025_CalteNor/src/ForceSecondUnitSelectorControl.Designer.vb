<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForceSecondUnitSelectorControl
    Inherits CalteNor.AbstractUnitSelectorControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForceSecondUnitSelectorControl))
        Me.btn_pdls = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
        Me.btn_lbfs = New DevComponents.DotNetBar.ButtonX()
        Me.btn_mns = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
        Me.btn_ns = New DevComponents.DotNetBar.ButtonX()
        Me.btn_gns = New DevComponents.DotNetBar.ButtonX()
        Me.btn_kns = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'btn_pdls
        '
        resources.ApplyResources(Me.btn_pdls, "btn_pdls")
        Me.btn_pdls.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_pdls.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_pdls.Name = "btn_pdls"
        Me.btn_pdls.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_pdls.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_imperial
        '
        resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
        '
        '
        '
        Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_imperial.FontBold = True
        Me.lbl_imperial.Name = "lbl_imperial"
        Me.lbl_imperial.PaddingBottom = 5
        Me.lbl_imperial.PaddingLeft = 5
        Me.lbl_imperial.PaddingRight = 5
        Me.lbl_imperial.PaddingTop = 5
        '
        'btn_lbfs
        '
        resources.ApplyResources(Me.btn_lbfs, "btn_lbfs")
        Me.btn_lbfs.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_lbfs.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_lbfs.Name = "btn_lbfs"
        Me.btn_lbfs.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_lbfs.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_mns
        '
        resources.ApplyResources(Me.btn_mns, "btn_mns")
        Me.btn_mns.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mns.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_mns.Name = "btn_mns"
        Me.btn_mns.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_mns.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_metric
        '
        resources.ApplyResources(Me.lbl_metric, "lbl_metric")
        '
        '
        '
        Me.lbl_metric.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_metric.FontBold = True
        Me.lbl_metric.Name = "lbl_metric"
        Me.lbl_metric.PaddingBottom = 5
        Me.lbl_metric.PaddingLeft = 5
        Me.lbl_metric.PaddingRight = 5
        Me.lbl_metric.PaddingTop = 5
        '
        'btn_ns
        '
        resources.ApplyResources(Me.btn_ns, "btn_ns")
        Me.btn_ns.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ns.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ns.Name = "btn_ns"
        Me.btn_ns.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_ns.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_gns
        '
        resources.ApplyResources(Me.btn_gns, "btn_gns")
        Me.btn_gns.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_gns.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_gns.Name = "btn_gns"
        Me.btn_gns.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_gns.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_kns
        '
        resources.ApplyResources(Me.btn_kns, "btn_kns")
        Me.btn_kns.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kns.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_kns.Name = "btn_kns"
        Me.btn_kns.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_kns.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'ForceSecondUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_gns)
        Me.Controls.Add(Me.btn_kns)
        Me.Controls.Add(Me.btn_pdls)
        Me.Controls.Add(Me.lbl_imperial)
        Me.Controls.Add(Me.btn_lbfs)
        Me.Controls.Add(Me.btn_mns)
        Me.Controls.Add(Me.lbl_metric)
        Me.Controls.Add(Me.btn_ns)
        Me.Name = "ForceSecondUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_pdls As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_lbfs As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_mns As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_ns As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_gns As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_kns As DevComponents.DotNetBar.ButtonX
End Class
