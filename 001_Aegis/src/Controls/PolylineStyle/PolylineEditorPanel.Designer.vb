Namespace Controls.PolylineStyle
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolylineEditorPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PolylineEditorPanel))
        Dim LineStyle21 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Me.image_warning = New System.Windows.Forms.PictureBox
        Me.lineStyleCombo = New CalteNor.CustomLineStylePickerButton
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        CType(Me.image_warning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'image_warning
        '
        resources.ApplyResources(Me.image_warning, "image_warning")
        Me.image_warning.Image = Global.Aegis.My.Resources.warning_24x24
        Me.image_warning.Name = "image_warning"
        Me.SuperTooltip1.SetSuperTooltip(Me.image_warning, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("image_warning.SuperTooltip"), resources.GetString("image_warning.SuperTooltip1"), resources.GetString("image_warning.SuperTooltip2"), Global.Aegis.My.Resources.warning_48x48, CType(resources.GetObject("image_warning.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("image_warning.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.image_warning.TabStop = False
        '
        'lineStyleCombo
        '
        resources.ApplyResources(Me.lineStyleCombo, "lineStyleCombo")
        Me.lineStyleCombo.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.lineStyleCombo.AllowNoColor = True
        Me.lineStyleCombo.AutoExpandOnClick = True
        Me.lineStyleCombo.ColorIndicatorPadding = 4
        Me.lineStyleCombo.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.lineStyleCombo.FocusCuesEnabled = False
        Me.lineStyleCombo.Image = CType(resources.GetObject("lineStyleCombo.Image"), System.Drawing.Image)
        Me.lineStyleCombo.Name = "lineStyleCombo"
        Me.lineStyleCombo.NoColorText = "Sin color"
        Me.lineStyleCombo.SelectedColor = System.Drawing.Color.Blue
        Me.lineStyleCombo.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Color = System.Drawing.Color.Blue
        LineStyle21.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Thickness = 2.0!
        Me.lineStyleCombo.SelectedLineStyle = LineStyle21
        Me.lineStyleCombo.SelectedLineThickness = 2.0!
        Me.lineStyleCombo.ShowColorOptions = True
        Me.lineStyleCombo.ShowLineStyleOptions = True
        Me.lineStyleCombo.ShowLineWidthOptions = True
        Me.lineStyleCombo.ShowTransparencyOptions = True
        Me.lineStyleCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.lineStyleCombo, CType(resources.GetObject("lineStyleCombo.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX6, CType(resources.GetObject("LabelX6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PolylineControlPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.image_warning)
        Me.Controls.Add(Me.lineStyleCombo)
        Me.Controls.Add(Me.LabelX6)
        Me.Name = "PolylineControlPanel"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        CType(Me.image_warning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents image_warning As System.Windows.Forms.PictureBox
    Friend WithEvents lineStyleCombo As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
End Class
End Namespace
