<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlaneEditor
    Inherits Aegis.ChildFormSuperClass

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlaneEditor))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.Line1 = New DevComponents.DotNetBar.Controls.Line
        Me.lbl_eqn = New DevComponents.DotNetBar.LabelX
        Me.NotificationLabel1 = New Aegis.NotificationLabel
        Me.btn_apply = New DevComponents.DotNetBar.ButtonX
        Me.di_d = New DevComponents.Editors.DoubleInput
        Me.di_z = New DevComponents.Editors.DoubleInput
        Me.di_y = New DevComponents.Editors.DoubleInput
        Me.di_x = New DevComponents.Editors.DoubleInput
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.lbl_fixed_marker_length = New DevComponents.DotNetBar.LabelX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.lbl_grid = New DevComponents.DotNetBar.LabelX
        Me.lbl_header_overlays = New DevComponents.DotNetBar.LabelX
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx1.SuspendLayout()
        CType(Me.di_d, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.di_z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.di_y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.di_x, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.Line1)
        Me.PanelEx1.Controls.Add(Me.lbl_eqn)
        Me.PanelEx1.Controls.Add(Me.NotificationLabel1)
        Me.PanelEx1.Controls.Add(Me.btn_apply)
        Me.PanelEx1.Controls.Add(Me.di_d)
        Me.PanelEx1.Controls.Add(Me.di_z)
        Me.PanelEx1.Controls.Add(Me.di_y)
        Me.PanelEx1.Controls.Add(Me.di_x)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.lbl_fixed_marker_length)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.lbl_grid)
        Me.PanelEx1.Controls.Add(Me.lbl_header_overlays)
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'Line1
        '
        Me.Line1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        resources.ApplyResources(Me.Line1, "Line1")
        Me.Line1.Name = "Line1"
        '
        'lbl_eqn
        '
        Me.lbl_eqn.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_eqn, "lbl_eqn")
        Me.lbl_eqn.Name = "lbl_eqn"
        '
        'NotificationLabel1
        '
        Me.NotificationLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NotificationLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.NotificationLabel1.Image = NotificationLabel.ImageType.Information
        Me.NotificationLabel1.ImageSizing = NotificationLabel.ImageSize.Small
        Me.NotificationLabel1.ImageTextSpacing = 15
        resources.ApplyResources(Me.NotificationLabel1, "NotificationLabel1")
        Me.NotificationLabel1.Name = "NotificationLabel1"
        '
        'btn_apply
        '
        Me.btn_apply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_apply, "btn_apply")
        Me.btn_apply.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_apply.Name = "btn_apply"
        Me.btn_apply.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'di_d
        '
        Me.di_d.BackgroundStyle.Class = "TextBoxBorder"
        Me.di_d.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.di_d.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.di_d.Increment = 0.1
        resources.ApplyResources(Me.di_d, "di_d")
        Me.di_d.Name = "di_d"
        Me.di_d.ShowUpDown = True
        '
        'di_z
        '
        Me.di_z.BackgroundStyle.Class = "TextBoxBorder"
        Me.di_z.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.di_z.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.di_z.Increment = 0.1
        resources.ApplyResources(Me.di_z, "di_z")
        Me.di_z.Name = "di_z"
        Me.di_z.ShowUpDown = True
        '
        'di_y
        '
        Me.di_y.BackgroundStyle.Class = "TextBoxBorder"
        Me.di_y.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.di_y.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.di_y.Increment = 0.1
        resources.ApplyResources(Me.di_y, "di_y")
        Me.di_y.Name = "di_y"
        Me.di_y.ShowUpDown = True
        '
        'di_x
        '
        Me.di_x.BackgroundStyle.Class = "TextBoxBorder"
        Me.di_x.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.di_x.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.di_x.Increment = 0.1
        resources.ApplyResources(Me.di_x, "di_x")
        Me.di_x.Name = "di_x"
        Me.di_x.ShowUpDown = True
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'lbl_fixed_marker_length
        '
        Me.lbl_fixed_marker_length.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_fixed_marker_length, "lbl_fixed_marker_length")
        Me.lbl_fixed_marker_length.Name = "lbl_fixed_marker_length"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'lbl_grid
        '
        Me.lbl_grid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_grid, "lbl_grid")
        Me.lbl_grid.Name = "lbl_grid"
        '
        'lbl_header_overlays
        '
        Me.lbl_header_overlays.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_header_overlays, "lbl_header_overlays")
        Me.lbl_header_overlays.Name = "lbl_header_overlays"
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PlaneEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PlaneEditor"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.di_d, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.di_z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.di_y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.di_x, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_fixed_marker_length As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_grid As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_header_overlays As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_eqn As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents di_d As DevComponents.Editors.DoubleInput
    Friend WithEvents di_z As DevComponents.Editors.DoubleInput
    Friend WithEvents di_y As DevComponents.Editors.DoubleInput
    Friend WithEvents di_x As DevComponents.Editors.DoubleInput
    Friend WithEvents btn_apply As DevComponents.DotNetBar.ButtonX
    Friend WithEvents NotificationLabel1 As NotificationLabel
    Friend WithEvents Line1 As DevComponents.DotNetBar.Controls.Line
End Class
