<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PressureUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PressureUnitSelectorControl))
        Me.btn_kbar = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_bar = New DevComponents.DotNetBar.LabelX()
        Me.btn_bar = New DevComponents.DotNetBar.ButtonX()
        Me.btn_kpa = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_Pascal = New DevComponents.DotNetBar.LabelX()
        Me.btn_pa = New DevComponents.DotNetBar.ButtonX()
        Me.btn_mpa = New DevComponents.DotNetBar.ButtonX()
        Me.btn_gpa = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_others = New DevComponents.DotNetBar.LabelX()
        Me.btn_psi = New DevComponents.DotNetBar.ButtonX()
        Me.btn_atmo = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'btn_kbar
        '
        resources.ApplyResources(Me.btn_kbar, "btn_kbar")
        Me.btn_kbar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kbar.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_kbar.Name = "btn_kbar"
        Me.btn_kbar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_kbar.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_bar
        '
        resources.ApplyResources(Me.lbl_bar, "lbl_bar")
        Me.lbl_bar.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.lbl_bar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_bar.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_bar.FontBold = True
        Me.lbl_bar.Name = "lbl_bar"
        Me.lbl_bar.PaddingBottom = 5
        Me.lbl_bar.PaddingLeft = 5
        Me.lbl_bar.PaddingRight = 5
        Me.lbl_bar.PaddingTop = 5
        '
        'btn_bar
        '
        resources.ApplyResources(Me.btn_bar, "btn_bar")
        Me.btn_bar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_bar.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_bar.Name = "btn_bar"
        Me.btn_bar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_bar.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_kpa
        '
        resources.ApplyResources(Me.btn_kpa, "btn_kpa")
        Me.btn_kpa.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kpa.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_kpa.Name = "btn_kpa"
        Me.btn_kpa.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_kpa.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_Pascal
        '
        resources.ApplyResources(Me.lbl_Pascal, "lbl_Pascal")
        Me.lbl_Pascal.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.lbl_Pascal.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_Pascal.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Pascal.FontBold = True
        Me.lbl_Pascal.Name = "lbl_Pascal"
        Me.lbl_Pascal.PaddingBottom = 5
        Me.lbl_Pascal.PaddingLeft = 5
        Me.lbl_Pascal.PaddingRight = 5
        Me.lbl_Pascal.PaddingTop = 5
        '
        'btn_pa
        '
        resources.ApplyResources(Me.btn_pa, "btn_pa")
        Me.btn_pa.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_pa.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_pa.Name = "btn_pa"
        Me.btn_pa.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_pa.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_mpa
        '
        resources.ApplyResources(Me.btn_mpa, "btn_mpa")
        Me.btn_mpa.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mpa.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_mpa.Name = "btn_mpa"
        Me.btn_mpa.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_mpa.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_gpa
        '
        resources.ApplyResources(Me.btn_gpa, "btn_gpa")
        Me.btn_gpa.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_gpa.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_gpa.Name = "btn_gpa"
        Me.btn_gpa.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_gpa.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_others
        '
        resources.ApplyResources(Me.lbl_others, "lbl_others")
        Me.lbl_others.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemBackground
        Me.lbl_others.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_others.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_others.FontBold = True
        Me.lbl_others.Name = "lbl_others"
        Me.lbl_others.PaddingBottom = 5
        Me.lbl_others.PaddingLeft = 5
        Me.lbl_others.PaddingRight = 5
        Me.lbl_others.PaddingTop = 5
        '
        'btn_psi
        '
        resources.ApplyResources(Me.btn_psi, "btn_psi")
        Me.btn_psi.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_psi.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_psi.Name = "btn_psi"
        Me.btn_psi.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_psi.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btn_atmo
        '
        resources.ApplyResources(Me.btn_atmo, "btn_atmo")
        Me.btn_atmo.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_atmo.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btn_atmo.Name = "btn_atmo"
        Me.btn_atmo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_atmo.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'PressureUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_psi)
        Me.Controls.Add(Me.btn_atmo)
        Me.Controls.Add(Me.lbl_others)
        Me.Controls.Add(Me.btn_gpa)
        Me.Controls.Add(Me.btn_mpa)
        Me.Controls.Add(Me.btn_kbar)
        Me.Controls.Add(Me.lbl_bar)
        Me.Controls.Add(Me.btn_bar)
        Me.Controls.Add(Me.btn_kpa)
        Me.Controls.Add(Me.lbl_Pascal)
        Me.Controls.Add(Me.btn_pa)
        Me.Name = "PressureUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_kbar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_bar As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_bar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_kpa As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_Pascal As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_pa As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_mpa As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_gpa As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_others As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_psi As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_atmo As DevComponents.DotNetBar.ButtonX

End Class
