<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrimingPointParametersForm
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrimingPointParametersForm))
            Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
            Me.DetonatorComboBox1 = New CalteNor.DetonatorComboBox()
            Me.PrimerComboBox1 = New CalteNor.PrimerComboBox()
            Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
            Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
            Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
            Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
            Me.PanelEx1.SuspendLayout()
            Me.SuspendLayout()
            '
            'PanelEx1
            '
            resources.ApplyResources(Me.PanelEx1, "PanelEx1")
            Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.PanelEx1.Controls.Add(Me.DetonatorComboBox1)
            Me.PanelEx1.Controls.Add(Me.PrimerComboBox1)
            Me.PanelEx1.Controls.Add(Me.btn_cancel)
            Me.PanelEx1.Controls.Add(Me.btn_ok)
            Me.PanelEx1.Controls.Add(Me.LabelX2)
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
            'DetonatorComboBox1
            '
            resources.ApplyResources(Me.DetonatorComboBox1, "DetonatorComboBox1")
            Me.DetonatorComboBox1.DisplayMember = "Name"
            Me.DetonatorComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.DetonatorComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.DetonatorComboBox1.FormattingEnabled = True
            Me.DetonatorComboBox1.Name = "DetonatorComboBox1"
            Me.DetonatorComboBox1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.DetonatorComboBox1.UseCustomBackColor = True
            '
            'PrimerComboBox1
            '
            resources.ApplyResources(Me.PrimerComboBox1, "PrimerComboBox1")
            Me.PrimerComboBox1.DisplayMember = "Name"
            Me.PrimerComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.PrimerComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.PrimerComboBox1.FormattingEnabled = True
            Me.PrimerComboBox1.Name = "PrimerComboBox1"
            Me.PrimerComboBox1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.PrimerComboBox1.UseCustomBackColor = True
            '
            'btn_cancel
            '
            resources.ApplyResources(Me.btn_cancel, "btn_cancel")
            Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
            Me.btn_cancel.Name = "btn_cancel"
            Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            '
            'btn_ok
            '
            resources.ApplyResources(Me.btn_ok, "btn_ok")
            Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
            Me.btn_ok.Name = "btn_ok"
            Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            '
            'LabelX2
            '
            resources.ApplyResources(Me.LabelX2, "LabelX2")
            '
            '
            '
            Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX2.Name = "LabelX2"
            '
            'LabelX1
            '
            resources.ApplyResources(Me.LabelX1, "LabelX1")
            '
            '
            '
            Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX1.Name = "LabelX1"
            '
            'PrimingPointParametersForm
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.PanelEx1)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.HelpButton = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "PrimingPointParametersForm"
            Me.PanelEx1.ResumeLayout(False)
            Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PrimerComboBox1 As CalteNor.PrimerComboBox
    Friend WithEvents DetonatorComboBox1 As CalteNor.DetonatorComboBox
End Class
