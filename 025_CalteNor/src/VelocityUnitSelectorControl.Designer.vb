<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VelocityUnitSelectorControl
    Inherits AbstractUnitSelectorControl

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
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VelocityUnitSelectorControl))
Me.btn_inch = New DevComponents.DotNetBar.ButtonX()
Me.btn_ft = New DevComponents.DotNetBar.ButtonX()
Me.btn_mm = New DevComponents.DotNetBar.ButtonX()
Me.lbl_metric = New DevComponents.DotNetBar.LabelX()
Me.btn_m = New DevComponents.DotNetBar.ButtonX()
Me.lbl_imperial = New DevComponents.DotNetBar.LabelX()
Me.SuspendLayout()
'
'btn_inch
'
resources.ApplyResources(Me.btn_inch, "btn_inch")
Me.btn_inch.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
Me.btn_inch.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
Me.btn_inch.Name = "btn_inch"
Me.btn_inch.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
Me.btn_inch.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
'
'btn_ft
'
resources.ApplyResources(Me.btn_ft, "btn_ft")
Me.btn_ft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
Me.btn_ft.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
Me.btn_ft.Name = "btn_ft"
Me.btn_ft.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
Me.btn_ft.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
'
'btn_mm
'
resources.ApplyResources(Me.btn_mm, "btn_mm")
Me.btn_mm.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
Me.btn_mm.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
Me.btn_mm.Name = "btn_mm"
Me.btn_mm.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
Me.btn_mm.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
'
'lbl_metric
'
resources.ApplyResources(Me.lbl_metric, "lbl_metric")
Me.lbl_metric.BackgroundStyle.BackColorSchemePart = CType(52, DevComponents.DotNetBar.eColorSchemePart)
Me.lbl_metric.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
Me.lbl_metric.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
Me.lbl_metric.FontBold = True
Me.lbl_metric.Name = "lbl_metric"
Me.lbl_metric.PaddingBottom = 5
Me.lbl_metric.PaddingLeft = 5
Me.lbl_metric.PaddingRight = 5
Me.lbl_metric.PaddingTop = 5
'
'btn_m
'
resources.ApplyResources(Me.btn_m, "btn_m")
Me.btn_m.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
Me.btn_m.ColorTable = CType(8, DevComponents.DotNetBar.eButtonColor)
Me.btn_m.Name = "btn_m"
Me.btn_m.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
Me.btn_m.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
'
'lbl_imperial
'
resources.ApplyResources(Me.lbl_imperial, "lbl_imperial")
Me.lbl_imperial.BackgroundStyle.BackColorSchemePart = CType(52, DevComponents.DotNetBar.eColorSchemePart)
Me.lbl_imperial.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
Me.lbl_imperial.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
Me.lbl_imperial.FontBold = True
Me.lbl_imperial.Name = "lbl_imperial"
Me.lbl_imperial.PaddingBottom = 5
Me.lbl_imperial.PaddingLeft = 5
Me.lbl_imperial.PaddingRight = 5
Me.lbl_imperial.PaddingTop = 5
'
'VelocityUnitSelectorControl
'
resources.ApplyResources(Me, "$this")
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.Controls.Add(Me.lbl_imperial)
Me.Controls.Add(Me.btn_inch)
Me.Controls.Add(Me.btn_ft)
Me.Controls.Add(Me.btn_mm)
Me.Controls.Add(Me.lbl_metric)
Me.Controls.Add(Me.btn_m)
Me.Name = "VelocityUnitSelectorControl"
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
    Friend WithEvents btn_inch As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ft As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_mm As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_metric As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_m As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_imperial As DevComponents.DotNetBar.LabelX
End Class
