<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BurdenMode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BurdenMode))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.NotificationLabel1 = New Aegis.NotificationLabel()
        Me.rd_true = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.rd_standard = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_OK = New DevComponents.DotNetBar.ButtonX()
        Me.TrueGroupPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.DefaultGroupPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelEx1.SuspendLayout()
        Me.TrueGroupPanel.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DefaultGroupPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx1.Controls.Add(Me.NotificationLabel1)
        Me.PanelEx1.Controls.Add(Me.rd_true)
        Me.PanelEx1.Controls.Add(Me.rd_standard)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_OK)
        Me.PanelEx1.Controls.Add(Me.TrueGroupPanel)
        Me.PanelEx1.Controls.Add(Me.DefaultGroupPanel)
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
        'NotificationLabel1
        '
        Me.NotificationLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NotificationLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.NotificationLabel1.Image = Aegis.NotificationLabel.ImageType.Warning
        Me.NotificationLabel1.ImageSizing = Aegis.NotificationLabel.ImageSize.Large
        Me.NotificationLabel1.ImageTextSpacing = 15
        resources.ApplyResources(Me.NotificationLabel1, "NotificationLabel1")
        Me.NotificationLabel1.Name = "NotificationLabel1"
        '
        'rd_true
        '
        Me.rd_true.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rd_true.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        resources.ApplyResources(Me.rd_true, "rd_true")
        Me.rd_true.Name = "rd_true"
        Me.rd_true.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'rd_standard
        '
        Me.rd_standard.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rd_standard.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        resources.ApplyResources(Me.rd_standard, "rd_standard")
        Me.rd_standard.Name = "rd_standard"
        Me.rd_standard.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'btn_OK
        '
        Me.btn_OK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_OK, "btn_OK")
        Me.btn_OK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'TrueGroupPanel
        '
        Me.TrueGroupPanel.BackColor = System.Drawing.Color.Transparent
        Me.TrueGroupPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.TrueGroupPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.TrueGroupPanel.Controls.Add(Me.LabelX2)
        Me.TrueGroupPanel.Controls.Add(Me.PictureBox2)
        Me.TrueGroupPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.TrueGroupPanel.DrawTitleBox = False
        resources.ApplyResources(Me.TrueGroupPanel, "TrueGroupPanel")
        Me.TrueGroupPanel.Name = "TrueGroupPanel"
        Me.TrueGroupPanel.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TrueGroupPanel.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TrueGroupPanel.Style.BackColorGradientAngle = 90
        Me.TrueGroupPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TrueGroupPanel.Style.BorderBottomWidth = 1
        Me.TrueGroupPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.TrueGroupPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TrueGroupPanel.Style.BorderLeftWidth = 1
        Me.TrueGroupPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TrueGroupPanel.Style.BorderRightWidth = 1
        Me.TrueGroupPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.TrueGroupPanel.Style.BorderTopWidth = 1
        Me.TrueGroupPanel.Style.CornerDiameter = 1
        Me.TrueGroupPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TrueGroupPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.TrueGroupPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.TrueGroupPanel.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TrueGroupPanel.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.PaddingBottom = 5
        Me.LabelX2.PaddingLeft = 15
        Me.LabelX2.PaddingRight = 15
        Me.LabelX2.PaddingTop = 15
        Me.LabelX2.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX2.WordWrap = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.Aegis.My.Resources.Resources.true_burden_180x200
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'DefaultGroupPanel
        '
        Me.DefaultGroupPanel.BackColor = System.Drawing.Color.Transparent
        Me.DefaultGroupPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.DefaultGroupPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.DefaultGroupPanel.Controls.Add(Me.LabelX1)
        Me.DefaultGroupPanel.Controls.Add(Me.PictureBox1)
        Me.DefaultGroupPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.DefaultGroupPanel.DrawTitleBox = False
        resources.ApplyResources(Me.DefaultGroupPanel, "DefaultGroupPanel")
        Me.DefaultGroupPanel.Name = "DefaultGroupPanel"
        Me.DefaultGroupPanel.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DefaultGroupPanel.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DefaultGroupPanel.Style.BackColorGradientAngle = 90
        Me.DefaultGroupPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DefaultGroupPanel.Style.BorderBottomWidth = 1
        Me.DefaultGroupPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.DefaultGroupPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DefaultGroupPanel.Style.BorderLeftWidth = 1
        Me.DefaultGroupPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DefaultGroupPanel.Style.BorderRightWidth = 1
        Me.DefaultGroupPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DefaultGroupPanel.Style.BorderTopWidth = 1
        Me.DefaultGroupPanel.Style.CornerDiameter = 1
        Me.DefaultGroupPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DefaultGroupPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.DefaultGroupPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.DefaultGroupPanel.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DefaultGroupPanel.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.PaddingBottom = 5
        Me.LabelX1.PaddingLeft = 15
        Me.LabelX1.PaddingRight = 15
        Me.LabelX1.PaddingTop = 15
        Me.LabelX1.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX1.WordWrap = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Aegis.My.Resources.Resources.standard_burden_180x200
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'BurdenMode
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BurdenMode"
        Me.PanelEx1.ResumeLayout(False)
        Me.TrueGroupPanel.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DefaultGroupPanel.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DefaultGroupPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_OK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TrueGroupPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents rd_true As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents rd_standard As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents NotificationLabel1 As Aegis.NotificationLabel
End Class
