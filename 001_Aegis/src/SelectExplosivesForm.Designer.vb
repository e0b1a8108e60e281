<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectExplosivesForm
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectExplosivesForm))
		Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
		Me.StromaGrid1 = New CalteNor.StromaGrid()
		Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
		Me.PanelEx1.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanelEx1
		'
		Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
		Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
		Me.PanelEx1.Controls.Add(Me.StromaGrid1)
		Me.PanelEx1.Controls.Add(Me.btn_ok)
		Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
		resources.ApplyResources(Me.PanelEx1, "PanelEx1")
		Me.PanelEx1.Name = "PanelEx1"
		Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
		Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
		Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
		Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
		Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
		Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
		Me.PanelEx1.Style.GradientAngle = 90
		'
		'StromaGrid1
		'
		resources.ApplyResources(Me.StromaGrid1, "StromaGrid1")
		Me.StromaGrid1.DisplayBaseUnits = False
		Me.StromaGrid1.MainTitle = ""
		Me.StromaGrid1.MaxNumberOfGroups = 4
		Me.StromaGrid1.Name = "StromaGrid1"
		Me.StromaGrid1.PreventNonNumericPaste = False
		Me.StromaGrid1.RetainEmptyEntries = False
		'
		'btn_ok
		'
		Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		resources.ApplyResources(Me.btn_ok, "btn_ok")
		Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
		Me.btn_ok.Name = "btn_ok"
		Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
		'
		'SelectExplosivesForm
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.PanelEx1)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SelectExplosivesForm"
		Me.PanelEx1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
	Friend WithEvents StromaGrid1 As CalteNor.StromaGrid
	Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
End Class
