<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnergyUnitSelectorControl
    Inherits CalteNor.AbstractUnitSelectorControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    Private components As Global.System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnergyUnitSelectorControl))
        Me.btn_mj = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_energy = New DevComponents.DotNetBar.LabelX()
        Me.btn_kcal = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'btn_mj
        '
        resources.ApplyResources(Me.btn_mj, "btn_mj")
        Me.btn_mj.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mj.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_mj.Name = "btn_mj"
        Me.btn_mj.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_mj.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'lbl_energy
        '
        resources.ApplyResources(Me.lbl_energy, "lbl_energy")
        '
        '
        '
        Me.lbl_energy.BackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.lbl_energy.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_energy.BackgroundStyle.TextColor = System.Drawing.SystemColors.ControlText
        Me.lbl_energy.FontBold = True
        Me.lbl_energy.Name = "lbl_energy"
        Me.lbl_energy.PaddingBottom = 5
        Me.lbl_energy.PaddingLeft = 5
        Me.lbl_energy.PaddingRight = 5
        Me.lbl_energy.PaddingTop = 5
        '
        'btn_kcal
        '
        resources.ApplyResources(Me.btn_kcal, "btn_kcal")
        Me.btn_kcal.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_kcal.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_kcal.Name = "btn_kcal"
        Me.btn_kcal.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.btn_kcal.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'EnergyUnitSelectorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_mj)
        Me.Controls.Add(Me.lbl_energy)
        Me.Controls.Add(Me.btn_kcal)
        Me.Name = "EnergyUnitSelectorControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_mj As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_energy As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_kcal As DevComponents.DotNetBar.ButtonX
End Class
