<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreateOre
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
        Me.components = New System.ComponentModel.Container()
        Dim DoubleKeyPressEventHandler1 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler1 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler1 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler2 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler2 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler2 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler3 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler3 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler3 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler4 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler4 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler4 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler5 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler5 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler5 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler6 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler6 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler6 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler7 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler7 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler7 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler8 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler8 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler8 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler9 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler9 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler9 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler10 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler10 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler10 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler11 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler11 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler11 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler12 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler12 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler12 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler13 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoublePasteEventHandler13 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler13 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Me.LevelHeightTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.DriftSpacingTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.DriftLengthTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.DriftAzimuthTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.LevelCountTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.DriftsPerLevelTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.XResolutionTextBox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.DeltaTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.ZResolutionTextBox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.YResolutionTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.MainStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MainProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.OffsetYTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.OffsetXTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.OffsetZTextbox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.GenerateDriftsButton = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.GenerateOreButton = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LevelHeightTextbox
        '
        Me.LevelHeightTextbox.IntegerValue = 0
        Me.LevelHeightTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler1
        Me.LevelHeightTextbox.Location = New System.Drawing.Point(112, 57)
        Me.LevelHeightTextbox.MaximumValue = 2147483647
        Me.LevelHeightTextbox.MinimumValue = -2147483648
        Me.LevelHeightTextbox.Name = "LevelHeightTextbox"
        Me.LevelHeightTextbox.PasteEventHandler = DoublePasteEventHandler1
        Me.LevelHeightTextbox.Size = New System.Drawing.Size(49, 20)
        Me.LevelHeightTextbox.TabIndex = 22
        Me.LevelHeightTextbox.Text = "0"
        Me.LevelHeightTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LevelHeightTextbox.ValidatingEventHandler = DoubleValidatingEventHandler1
        '
        'DriftSpacingTextbox
        '
        Me.DriftSpacingTextbox.IntegerValue = 0
        Me.DriftSpacingTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler2
        Me.DriftSpacingTextbox.Location = New System.Drawing.Point(112, 31)
        Me.DriftSpacingTextbox.MaximumValue = 2147483647
        Me.DriftSpacingTextbox.MinimumValue = -2147483648
        Me.DriftSpacingTextbox.Name = "DriftSpacingTextbox"
        Me.DriftSpacingTextbox.PasteEventHandler = DoublePasteEventHandler2
        Me.DriftSpacingTextbox.Size = New System.Drawing.Size(49, 20)
        Me.DriftSpacingTextbox.TabIndex = 21
        Me.DriftSpacingTextbox.Text = "0"
        Me.DriftSpacingTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DriftSpacingTextbox.ValidatingEventHandler = DoubleValidatingEventHandler2
        '
        'DriftLengthTextbox
        '
        Me.DriftLengthTextbox.IntegerValue = 0
        Me.DriftLengthTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler3
        Me.DriftLengthTextbox.Location = New System.Drawing.Point(112, 3)
        Me.DriftLengthTextbox.MaximumValue = 2147483647
        Me.DriftLengthTextbox.MinimumValue = -2147483648
        Me.DriftLengthTextbox.Name = "DriftLengthTextbox"
        Me.DriftLengthTextbox.PasteEventHandler = DoublePasteEventHandler3
        Me.DriftLengthTextbox.Size = New System.Drawing.Size(49, 20)
        Me.DriftLengthTextbox.TabIndex = 20
        Me.DriftLengthTextbox.Text = "0"
        Me.DriftLengthTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DriftLengthTextbox.ValidatingEventHandler = DoubleValidatingEventHandler3
        '
        'DriftAzimuthTextbox
        '
        Me.DriftAzimuthTextbox.IntegerValue = 0
        Me.DriftAzimuthTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler4
        Me.DriftAzimuthTextbox.Location = New System.Drawing.Point(112, 82)
        Me.DriftAzimuthTextbox.MaximumValue = 2147483647
        Me.DriftAzimuthTextbox.MinimumValue = -2147483648
        Me.DriftAzimuthTextbox.Name = "DriftAzimuthTextbox"
        Me.DriftAzimuthTextbox.PasteEventHandler = DoublePasteEventHandler4
        Me.DriftAzimuthTextbox.Size = New System.Drawing.Size(49, 20)
        Me.DriftAzimuthTextbox.TabIndex = 12
        Me.DriftAzimuthTextbox.Text = "0"
        Me.DriftAzimuthTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DriftAzimuthTextbox.ValidatingEventHandler = DoubleValidatingEventHandler4
        '
        'LevelCountTextbox
        '
        Me.LevelCountTextbox.IntegerValue = 0
        Me.LevelCountTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler5
        Me.LevelCountTextbox.Location = New System.Drawing.Point(112, 181)
        Me.LevelCountTextbox.MaximumValue = 2147483647
        Me.LevelCountTextbox.MinimumValue = -2147483648
        Me.LevelCountTextbox.Name = "LevelCountTextbox"
        Me.LevelCountTextbox.PasteEventHandler = DoublePasteEventHandler5
        Me.LevelCountTextbox.Size = New System.Drawing.Size(49, 20)
        Me.LevelCountTextbox.TabIndex = 11
        Me.LevelCountTextbox.Text = "0"
        Me.LevelCountTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LevelCountTextbox.ValidatingEventHandler = DoubleValidatingEventHandler5
        '
        'DriftsPerLevelTextbox
        '
        Me.DriftsPerLevelTextbox.IntegerValue = 0
        Me.DriftsPerLevelTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler6
        Me.DriftsPerLevelTextbox.Location = New System.Drawing.Point(112, 207)
        Me.DriftsPerLevelTextbox.MaximumValue = 2147483647
        Me.DriftsPerLevelTextbox.MinimumValue = -2147483648
        Me.DriftsPerLevelTextbox.Name = "DriftsPerLevelTextbox"
        Me.DriftsPerLevelTextbox.PasteEventHandler = DoublePasteEventHandler6
        Me.DriftsPerLevelTextbox.Size = New System.Drawing.Size(49, 20)
        Me.DriftsPerLevelTextbox.TabIndex = 10
        Me.DriftsPerLevelTextbox.Text = "0"
        Me.DriftsPerLevelTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DriftsPerLevelTextbox.ValidatingEventHandler = DoubleValidatingEventHandler6
        '
        'XResolutionTextBox
        '
        Me.XResolutionTextBox.IntegerValue = 0
        Me.XResolutionTextBox.KeyPressEventHandler = DoubleKeyPressEventHandler7
        Me.XResolutionTextBox.Location = New System.Drawing.Point(106, 3)
        Me.XResolutionTextBox.MaximumValue = 2147483647
        Me.XResolutionTextBox.MinimumValue = -2147483648
        Me.XResolutionTextBox.Name = "XResolutionTextBox"
        Me.XResolutionTextBox.PasteEventHandler = DoublePasteEventHandler7
        Me.XResolutionTextBox.Size = New System.Drawing.Size(49, 20)
        Me.XResolutionTextBox.TabIndex = 1
        Me.XResolutionTextBox.Text = "0"
        Me.XResolutionTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.XResolutionTextBox.ValidatingEventHandler = DoubleValidatingEventHandler7
        '
        'DeltaTextbox
        '
        Me.DeltaTextbox.IntegerValue = 0
        Me.DeltaTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler8
        Me.DeltaTextbox.Location = New System.Drawing.Point(106, 83)
        Me.DeltaTextbox.MaximumValue = 2147483647
        Me.DeltaTextbox.MinimumValue = -2147483648
        Me.DeltaTextbox.Name = "DeltaTextbox"
        Me.DeltaTextbox.PasteEventHandler = DoublePasteEventHandler8
        Me.DeltaTextbox.Size = New System.Drawing.Size(49, 20)
        Me.DeltaTextbox.TabIndex = 7
        Me.DeltaTextbox.Text = "0"
        Me.DeltaTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DeltaTextbox.ValidatingEventHandler = DoubleValidatingEventHandler8
        '
        'ZResolutionTextBox
        '
        Me.ZResolutionTextBox.IntegerValue = 0
        Me.ZResolutionTextBox.KeyPressEventHandler = DoubleKeyPressEventHandler9
        Me.ZResolutionTextBox.Location = New System.Drawing.Point(106, 57)
        Me.ZResolutionTextBox.MaximumValue = 2147483647
        Me.ZResolutionTextBox.MinimumValue = -2147483648
        Me.ZResolutionTextBox.Name = "ZResolutionTextBox"
        Me.ZResolutionTextBox.PasteEventHandler = DoublePasteEventHandler9
        Me.ZResolutionTextBox.Size = New System.Drawing.Size(49, 20)
        Me.ZResolutionTextBox.TabIndex = 5
        Me.ZResolutionTextBox.Text = "0"
        Me.ZResolutionTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ZResolutionTextBox.ValidatingEventHandler = DoubleValidatingEventHandler9
        '
        'YResolutionTextbox
        '
        Me.YResolutionTextbox.IntegerValue = 0
        Me.YResolutionTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler10
        Me.YResolutionTextbox.Location = New System.Drawing.Point(106, 31)
        Me.YResolutionTextbox.MaximumValue = 2147483647
        Me.YResolutionTextbox.MinimumValue = -2147483648
        Me.YResolutionTextbox.Name = "YResolutionTextbox"
        Me.YResolutionTextbox.PasteEventHandler = DoublePasteEventHandler10
        Me.YResolutionTextbox.Size = New System.Drawing.Size(49, 20)
        Me.YResolutionTextbox.TabIndex = 3
        Me.YResolutionTextbox.Text = "0"
        Me.YResolutionTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.YResolutionTextbox.ValidatingEventHandler = DoubleValidatingEventHandler10
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MainStatusLabel, Me.MainProgressBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 340)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(354, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'MainStatusLabel
        '
        Me.MainStatusLabel.Name = "MainStatusLabel"
        Me.MainStatusLabel.Size = New System.Drawing.Size(187, 17)
        Me.MainStatusLabel.Spring = True
        Me.MainStatusLabel.Text = "MainStatusLabel"
        Me.MainStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MainProgressBar
        '
        Me.MainProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.MainProgressBar.Name = "MainProgressBar"
        Me.MainProgressBar.Size = New System.Drawing.Size(150, 16)
        Me.MainProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.StatusStrip1)
        Me.PanelEx1.Controls.Add(Me.OKButton)
        Me.PanelEx1.Controls.Add(Me.GroupPanel2)
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(354, 362)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 1
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Cancel_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.Cancel_Button.Location = New System.Drawing.Point(180, 314)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        '
        'OKButton
        '
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OKButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OKButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.OKButton.Location = New System.Drawing.Point(99, 314)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.LabelX11)
        Me.GroupPanel2.Controls.Add(Me.LabelX12)
        Me.GroupPanel2.Controls.Add(Me.LabelX13)
        Me.GroupPanel2.Controls.Add(Me.OffsetYTextbox)
        Me.GroupPanel2.Controls.Add(Me.OffsetXTextbox)
        Me.GroupPanel2.Controls.Add(Me.OffsetZTextbox)
        Me.GroupPanel2.Controls.Add(Me.GenerateDriftsButton)
        Me.GroupPanel2.Controls.Add(Me.LabelX10)
        Me.GroupPanel2.Controls.Add(Me.LabelX8)
        Me.GroupPanel2.Controls.Add(Me.LabelX9)
        Me.GroupPanel2.Controls.Add(Me.LabelX7)
        Me.GroupPanel2.Controls.Add(Me.LabelX6)
        Me.GroupPanel2.Controls.Add(Me.LabelX5)
        Me.GroupPanel2.Controls.Add(Me.LevelHeightTextbox)
        Me.GroupPanel2.Controls.Add(Me.DriftLengthTextbox)
        Me.GroupPanel2.Controls.Add(Me.DriftSpacingTextbox)
        Me.GroupPanel2.Controls.Add(Me.DriftsPerLevelTextbox)
        Me.GroupPanel2.Controls.Add(Me.LevelCountTextbox)
        Me.GroupPanel2.Controls.Add(Me.DriftAzimuthTextbox)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Location = New System.Drawing.Point(178, 9)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(173, 297)
        '
        '
        '
        Me.GroupPanel2.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.TabIndex = 1
        Me.GroupPanel2.Text = "Drift Definitions"
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Location = New System.Drawing.Point(31, 156)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(75, 23)
        Me.LabelX11.TabIndex = 31
        Me.LabelX11.Text = "Y offset"
        Me.LabelX11.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX12
        '
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Location = New System.Drawing.Point(31, 130)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(75, 23)
        Me.LabelX12.TabIndex = 33
        Me.LabelX12.Text = "X offset"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX13
        '
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Location = New System.Drawing.Point(31, 106)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(75, 23)
        Me.LabelX13.TabIndex = 32
        Me.LabelX13.Text = "Z offset"
        Me.LabelX13.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'OffsetYTextbox
        '
        Me.OffsetYTextbox.IntegerValue = 0
        Me.OffsetYTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler11
        Me.OffsetYTextbox.Location = New System.Drawing.Point(112, 159)
        Me.OffsetYTextbox.MaximumValue = 2147483647
        Me.OffsetYTextbox.MinimumValue = -2147483648
        Me.OffsetYTextbox.Name = "OffsetYTextbox"
        Me.OffsetYTextbox.PasteEventHandler = DoublePasteEventHandler11
        Me.OffsetYTextbox.Size = New System.Drawing.Size(49, 20)
        Me.OffsetYTextbox.TabIndex = 30
        Me.OffsetYTextbox.Text = "0"
        Me.OffsetYTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OffsetYTextbox.ValidatingEventHandler = DoubleValidatingEventHandler11
        '
        'OffsetXTextbox
        '
        Me.OffsetXTextbox.IntegerValue = 0
        Me.OffsetXTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler12
        Me.OffsetXTextbox.Location = New System.Drawing.Point(112, 134)
        Me.OffsetXTextbox.MaximumValue = 2147483647
        Me.OffsetXTextbox.MinimumValue = -2147483648
        Me.OffsetXTextbox.Name = "OffsetXTextbox"
        Me.OffsetXTextbox.PasteEventHandler = DoublePasteEventHandler12
        Me.OffsetXTextbox.Size = New System.Drawing.Size(49, 20)
        Me.OffsetXTextbox.TabIndex = 29
        Me.OffsetXTextbox.Text = "0"
        Me.OffsetXTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OffsetXTextbox.ValidatingEventHandler = DoubleValidatingEventHandler12
        '
        'OffsetZTextbox
        '
        Me.OffsetZTextbox.IntegerValue = 0
        Me.OffsetZTextbox.KeyPressEventHandler = DoubleKeyPressEventHandler13
        Me.OffsetZTextbox.Location = New System.Drawing.Point(112, 108)
        Me.OffsetZTextbox.MaximumValue = 2147483647
        Me.OffsetZTextbox.MinimumValue = -2147483648
        Me.OffsetZTextbox.Name = "OffsetZTextbox"
        Me.OffsetZTextbox.PasteEventHandler = DoublePasteEventHandler13
        Me.OffsetZTextbox.Size = New System.Drawing.Size(49, 20)
        Me.OffsetZTextbox.TabIndex = 28
        Me.OffsetZTextbox.Text = "0"
        Me.OffsetZTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OffsetZTextbox.ValidatingEventHandler = DoubleValidatingEventHandler13
        '
        'GenerateDriftsButton
        '
        Me.GenerateDriftsButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.GenerateDriftsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GenerateDriftsButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.GenerateDriftsButton.Location = New System.Drawing.Point(89, 250)
        Me.GenerateDriftsButton.Name = "GenerateDriftsButton"
        Me.GenerateDriftsButton.Size = New System.Drawing.Size(75, 23)
        Me.GenerateDriftsButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GenerateDriftsButton.TabIndex = 27
        Me.GenerateDriftsButton.Text = "Generate"
        '
        'LabelX10
        '
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Location = New System.Drawing.Point(31, 81)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(75, 23)
        Me.LabelX10.TabIndex = 11
        Me.LabelX10.Text = "Azimuth"
        Me.LabelX10.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(11, 180)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(95, 23)
        Me.LabelX8.TabIndex = 26
        Me.LabelX8.Text = "Level Count"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Location = New System.Drawing.Point(18, 206)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(88, 23)
        Me.LabelX9.TabIndex = 10
        Me.LabelX9.Text = "Drifts Per Level"
        Me.LabelX9.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(31, 55)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(75, 23)
        Me.LabelX7.TabIndex = 25
        Me.LabelX7.Text = "Z Resolution"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(31, 31)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(75, 23)
        Me.LabelX6.TabIndex = 24
        Me.LabelX6.Text = "Sample Zone"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(31, 2)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(75, 23)
        Me.LabelX5.TabIndex = 23
        Me.LabelX5.Text = "Delta"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'GroupPanel1
        '
        Me.GroupPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.GenerateOreButton)
        Me.GroupPanel1.Controls.Add(Me.LabelX4)
        Me.GroupPanel1.Controls.Add(Me.LabelX3)
        Me.GroupPanel1.Controls.Add(Me.LabelX2)
        Me.GroupPanel1.Controls.Add(Me.LabelX1)
        Me.GroupPanel1.Controls.Add(Me.XResolutionTextBox)
        Me.GroupPanel1.Controls.Add(Me.YResolutionTextbox)
        Me.GroupPanel1.Controls.Add(Me.ZResolutionTextBox)
        Me.GroupPanel1.Controls.Add(Me.DeltaTextbox)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Location = New System.Drawing.Point(8, 9)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(164, 297)
        '
        '
        '
        Me.GroupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.TabIndex = 0
        Me.GroupPanel1.Text = "Ore Definitions"
        '
        'GenerateOreButton
        '
        Me.GenerateOreButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.GenerateOreButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GenerateOreButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.GenerateOreButton.Location = New System.Drawing.Point(80, 250)
        Me.GenerateOreButton.Name = "GenerateOreButton"
        Me.GenerateOreButton.Size = New System.Drawing.Size(75, 23)
        Me.GenerateOreButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GenerateOreButton.TabIndex = 12
        Me.GenerateOreButton.Text = "Generate"
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(25, 56)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(75, 23)
        Me.LabelX4.TabIndex = 11
        Me.LabelX4.Text = "Z Resolution"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(25, 30)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(75, 23)
        Me.LabelX3.TabIndex = 10
        Me.LabelX3.Text = "Y Resolution"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(25, 82)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(75, 23)
        Me.LabelX2.TabIndex = 9
        Me.LabelX2.Text = "Delta"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(25, 2)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(75, 23)
        Me.LabelX1.TabIndex = 8
        Me.LabelX1.Text = "X Resolution"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'CreateOre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(354, 362)
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(370, 400)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(370, 38)
        Me.Name = "CreateOre"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generate Ore..."
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DeltaTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents ZResolutionTextBox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents YResolutionTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents XResolutionTextBox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MainStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MainProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents DriftLengthTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents DriftAzimuthTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents LevelCountTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents DriftsPerLevelTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents LevelHeightTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents DriftSpacingTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GenerateDriftsButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GenerateOreButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents OffsetYTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents OffsetXTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents OffsetZTextbox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
End Class
