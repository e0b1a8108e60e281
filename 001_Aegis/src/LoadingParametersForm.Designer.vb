<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoadingParametersForm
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoadingParametersForm))
		Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
		Me.ExplosiveComboBox1 = New CalteNor.ExplosiveComboBox()
		Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
		Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
		Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
		Me.PanelEx1.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanelEx1
		'
		resources.ApplyResources(Me.PanelEx1, "PanelEx1")
		Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
		Me.PanelEx1.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
		Me.PanelEx1.Controls.Add(Me.ExplosiveComboBox1)
		Me.PanelEx1.Controls.Add(Me.btn_cancel)
		Me.PanelEx1.Controls.Add(Me.btn_ok)
		Me.PanelEx1.Controls.Add(Me.LabelX1)
		Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
		Me.PanelEx1.Name = "PanelEx1"
		Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
		Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
		Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
		Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
		Me.PanelEx1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
		Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
		Me.PanelEx1.Style.GradientAngle = 90
		'
		'ExplosiveComboBox1
		'
		resources.ApplyResources(Me.ExplosiveComboBox1, "ExplosiveComboBox1")
		Me.ExplosiveComboBox1.DisplayMember = "Descrition"
		Me.ExplosiveComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.ExplosiveComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ExplosiveComboBox1.FormattingEnabled = True
		Me.ExplosiveComboBox1.Name = "ExplosiveComboBox1"
		Me.ExplosiveComboBox1.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
		Me.ExplosiveComboBox1.UseCustomBackColor = True
		'
		'btn_cancel
		'
		resources.ApplyResources(Me.btn_cancel, "btn_cancel")
		Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btn_cancel.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
		Me.btn_cancel.Name = "btn_cancel"
		Me.btn_cancel.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
		'
		'btn_ok
		'
		resources.ApplyResources(Me.btn_ok, "btn_ok")
		Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btn_ok.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
		Me.btn_ok.Name = "btn_ok"
		Me.btn_ok.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
		'
		'LabelX1
		'
		resources.ApplyResources(Me.LabelX1, "LabelX1")
		Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
		Me.LabelX1.Name = "LabelX1"
		'
		'LoadingParametersForm
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.PanelEx1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.HelpButton = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "LoadingParametersForm"
		Me.PanelEx1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ExplosiveComboBox1 As CalteNor.ExplosiveComboBox
End Class
