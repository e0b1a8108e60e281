<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OffsetMode
    Inherits ChildFormSuperClass

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OffsetMode))
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.DefaultCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TrueOffsetCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TrueGroupPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DefaultGroupPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CancellationButton = New DevComponents.DotNetBar.ButtonX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.GradientPanel1.SuspendLayout()
        Me.TrueGroupPanel.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DefaultGroupPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.Controls.Add(Me.DefaultCheckBox)
        Me.GradientPanel1.Controls.Add(Me.TrueOffsetCheckBox)
        Me.GradientPanel1.Controls.Add(Me.TrueGroupPanel)
        Me.GradientPanel1.Controls.Add(Me.DefaultGroupPanel)
        Me.GradientPanel1.Controls.Add(Me.CancellationButton)
        Me.GradientPanel1.Controls.Add(Me.OKButton)
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'DefaultCheckBox
        '
        resources.ApplyResources(Me.DefaultCheckBox, "DefaultCheckBox")
        Me.DefaultCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DefaultCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DefaultCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.DefaultCheckBox.Checked = True
        Me.DefaultCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DefaultCheckBox.CheckValue = "Y"
        Me.DefaultCheckBox.Name = "DefaultCheckBox"
        Me.DefaultCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'TrueOffsetCheckBox
        '
        resources.ApplyResources(Me.TrueOffsetCheckBox, "TrueOffsetCheckBox")
        Me.TrueOffsetCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.TrueOffsetCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TrueOffsetCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.TrueOffsetCheckBox.Name = "TrueOffsetCheckBox"
        Me.TrueOffsetCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'TrueGroupPanel
        '
        resources.ApplyResources(Me.TrueGroupPanel, "TrueGroupPanel")
        Me.TrueGroupPanel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.TrueGroupPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.TrueGroupPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.TrueGroupPanel.Controls.Add(Me.PictureBox2)
        Me.TrueGroupPanel.Controls.Add(Me.Label2)
        Me.TrueGroupPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.TrueGroupPanel.DrawTitleBox = False
        Me.TrueGroupPanel.Name = "TrueGroupPanel"
        '
        '
        '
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
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Image = Global.Aegis.My.Resources.Resources.offset_true_180x200
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'DefaultGroupPanel
        '
        resources.ApplyResources(Me.DefaultGroupPanel, "DefaultGroupPanel")
        Me.DefaultGroupPanel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.DefaultGroupPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.DefaultGroupPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.DefaultGroupPanel.Controls.Add(Me.PictureBox1)
        Me.DefaultGroupPanel.Controls.Add(Me.Label1)
        Me.DefaultGroupPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.DefaultGroupPanel.DrawTitleBox = False
        Me.DefaultGroupPanel.Name = "DefaultGroupPanel"
        '
        '
        '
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
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = Global.Aegis.My.Resources.Resources.offset_default_180x200
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'CancellationButton
        '
        resources.ApplyResources(Me.CancellationButton, "CancellationButton")
        Me.CancellationButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CancellationButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.CancellationButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancellationButton.Name = "CancellationButton"
        Me.CancellationButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'OKButton
        '
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'OffsetMode
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OffsetMode"
        Me.GradientPanel1.ResumeLayout(False)
        Me.TrueGroupPanel.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DefaultGroupPanel.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents TrueOffsetCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents DefaultCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CancellationButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents TrueGroupPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents DefaultGroupPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents PictureBox2 As Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As Windows.Forms.PictureBox
End Class
