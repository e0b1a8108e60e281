Namespace Controls.PolygonStyle
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PolygonEditorPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PolygonEditorPanel))
        Dim TextStyle2 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle
        Dim LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim PolygonStyle1 As UUBase.Common.ObjectStyles.PolygonStyle = New UUBase.Common.ObjectStyles.PolygonStyle
        Dim FillStyle As UUBase.Common.ObjectStyles.FillStyle = New UUBase.Common.ObjectStyles.FillStyle
        Dim TextLabel1 As UUBase.Common.String.TextLabel = New UUBase.Common.String.TextLabel
        Dim TextStyle1 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle
        Dim LineStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Me.image_warning = New System.Windows.Forms.PictureBox
        Me.ts_label = New CalteNor.CustomTextStylePickerButton
        Me.lspb_outline = New CalteNor.CustomLineStylePickerButton
        Me.txt_label_text = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX
        Me.cp_hatch_color = New CalteNor.CustomColorPickerButton
        Me.cp_bg = New CalteNor.CustomColorPickerButton
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX
        Me.cb_hatch_style = New Aegis.HatchBitmapComboBox
        Me.preview_rms = New Aegis.Controls.PolygonStyle.PolygonStylePreview
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        CType(Me.image_warning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'image_warning
        '
        Me.image_warning.Image = Global.Aegis.My.Resources.Resources.warning_24x24
        resources.ApplyResources(Me.image_warning, "image_warning")
        Me.image_warning.Name = "image_warning"
        Me.SuperTooltip1.SetSuperTooltip(Me.image_warning, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("image_warning.SuperTooltip"), resources.GetString("image_warning.SuperTooltip1"), resources.GetString("image_warning.SuperTooltip2"), Global.Aegis.My.Resources.Resources.warning_48x48, CType(resources.GetObject("image_warning.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("image_warning.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.image_warning.TabStop = False
        '
        'ts_label
        '
        Me.ts_label.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ts_label.AutoExpandOnClick = True
        Me.ts_label.ColorIndicatorPadding = 4
        Me.ts_label.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ts_label.FocusCuesEnabled = False
        Me.ts_label.Image = CType(resources.GetObject("ts_label.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ts_label, "ts_label")
        Me.ts_label.Name = "ts_label"
        TextStyle2.FontSize = 12.0!
        TextStyle2.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle2.TextColor = System.Drawing.Color.Black
        TextStyle2.TextFont = New System.Drawing.Font("Arial", 12.0!)
        Me.ts_label.SelectedTextStyle = TextStyle2
        Me.ts_label.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ts_label, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ts_label.SuperTooltip"), resources.GetString("ts_label.SuperTooltip1"), resources.GetString("ts_label.SuperTooltip2"), Global.Aegis.My.Resources.Resources.font_style_64x64, CType(resources.GetObject("ts_label.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ts_label.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'lspb_outline
        '
        Me.lspb_outline.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.lspb_outline.AllowNoColor = True
        Me.lspb_outline.AutoExpandOnClick = True
        Me.lspb_outline.ColorIndicatorPadding = 4
        Me.lspb_outline.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.lspb_outline.FocusCuesEnabled = False
        Me.lspb_outline.Image = CType(resources.GetObject("lspb_outline.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.lspb_outline, "lspb_outline")
        Me.lspb_outline.Name = "lspb_outline"
        Me.lspb_outline.NoColorText = "No Color"
        Me.lspb_outline.SelectedColor = System.Drawing.Color.Blue
        Me.lspb_outline.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2.Color = System.Drawing.Color.Blue
        LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2.Thickness = 2.0!
        Me.lspb_outline.SelectedLineStyle = LineStyle2
        Me.lspb_outline.SelectedLineThickness = 2.0!
        Me.lspb_outline.ShowColorOptions = True
        Me.lspb_outline.ShowLineStyleOptions = True
        Me.lspb_outline.ShowLineWidthOptions = True
        Me.lspb_outline.ShowTransparencyOptions = True
        Me.lspb_outline.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.lspb_outline, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lspb_outline.SuperTooltip"), resources.GetString("lspb_outline.SuperTooltip1"), resources.GetString("lspb_outline.SuperTooltip2"), Global.Aegis.My.Resources.Resources.line_style_64x64, CType(resources.GetObject("lspb_outline.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("lspb_outline.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'txt_label_text
        '
        Me.txt_label_text.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.txt_label_text.Border.Class = "TextBoxBorder"
        Me.txt_label_text.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txt_label_text.DisabledBackColor = System.Drawing.Color.White
        Me.txt_label_text.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txt_label_text, "txt_label_text")
        Me.txt_label_text.Name = "txt_label_text"
        Me.txt_label_text.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.txt_label_text, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("txt_label_text.SuperTooltip"), resources.GetString("txt_label_text.SuperTooltip1"), resources.GetString("txt_label_text.SuperTooltip2"), Global.Aegis.My.Resources.Resources.text_32x32, CType(resources.GetObject("txt_label_text.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("txt_label_text.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX14
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.Name = "LabelX14"
        '
        'cp_hatch_color
        '
        Me.cp_hatch_color.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_hatch_color.AllowNoColor = True
        Me.cp_hatch_color.AutoExpandOnClick = True
        Me.cp_hatch_color.ColorIndicatorPadding = 2
        Me.cp_hatch_color.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cp_hatch_color.FocusCuesEnabled = False
        Me.cp_hatch_color.Image = CType(resources.GetObject("cp_hatch_color.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cp_hatch_color, "cp_hatch_color")
        Me.cp_hatch_color.Name = "cp_hatch_color"
        Me.cp_hatch_color.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_hatch_color.ShowTransparencyOptions = False
        Me.cp_hatch_color.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.cp_hatch_color, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("cp_hatch_color.SuperTooltip"), resources.GetString("cp_hatch_color.SuperTooltip1"), resources.GetString("cp_hatch_color.SuperTooltip2"), Global.Aegis.My.Resources.Resources.hatch_color_48x48, CType(resources.GetObject("cp_hatch_color.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("cp_hatch_color.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.cp_hatch_color.TextColor = System.Drawing.Color.Black
        '
        'cp_bg
        '
        Me.cp_bg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_bg.AllowNoColor = True
        Me.cp_bg.AutoExpandOnClick = True
        Me.cp_bg.ColorIndicatorPadding = 2
        Me.cp_bg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cp_bg.FocusCuesEnabled = False
        Me.cp_bg.Image = CType(resources.GetObject("cp_bg.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cp_bg, "cp_bg")
        Me.cp_bg.Name = "cp_bg"
        Me.cp_bg.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_bg.ShowTransparencyOptions = True
        Me.cp_bg.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.cp_bg, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("cp_bg.SuperTooltip"), resources.GetString("cp_bg.SuperTooltip1"), resources.GetString("cp_bg.SuperTooltip2"), Global.Aegis.My.Resources.Resources.color_swatch_48x48, CType(resources.GetObject("cp_bg.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("cp_bg.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.cp_bg.TextColor = System.Drawing.Color.Black
        '
        'LabelX9
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.WordWrap = True
        '
        'cb_hatch_style
        '
        Me.cb_hatch_style.AllowFromFile = True
        Me.cb_hatch_style.AllowNone = True
        Me.cb_hatch_style.AutoItemHeight = False
        Me.cb_hatch_style.DisplayMember = "Text"
        Me.cb_hatch_style.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cb_hatch_style.DropDownHeight = 400
        Me.cb_hatch_style.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_hatch_style.DropDownWidth = 150
        resources.ApplyResources(Me.cb_hatch_style, "cb_hatch_style")
        Me.cb_hatch_style.ForeColor = System.Drawing.Color.Black
        Me.cb_hatch_style.FormattingEnabled = True
        Me.cb_hatch_style.ItemPadding = 2
        Me.cb_hatch_style.Name = "cb_hatch_style"
        Me.cb_hatch_style.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.cb_hatch_style, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("cb_hatch_style.SuperTooltip"), resources.GetString("cb_hatch_style.SuperTooltip1"), resources.GetString("cb_hatch_style.SuperTooltip2"), Global.Aegis.My.Resources.Resources.hatch_48x48, CType(resources.GetObject("cb_hatch_style.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("cb_hatch_style.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'preview_rms
        '
        Me.preview_rms.BackgroundColor = System.Drawing.Color.Transparent
        Me.preview_rms.Hatch = Nothing
        Me.preview_rms.HatchColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.preview_rms, "Aegis_Controls_PolygonStyle_PolygonStylePreview1")
        Me.preview_rms.Name = "Aegis_Controls_PolygonStyle_PolygonStylePreview1"
        Me.preview_rms.OutlineColor = System.Drawing.Color.Black
        Me.preview_rms.OutlineDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.preview_rms.OutlineThickness = 1.0!
        PolygonStyle1.BackgroundColor = System.Drawing.Color.Transparent
        FillStyle.BackgroundColor = System.Drawing.Color.Transparent
        FillStyle.HatchColor = System.Drawing.Color.Black
        FillStyle.HatchPattern = Nothing
        PolygonStyle1.Fill = FillStyle
        PolygonStyle1.Hatch = Nothing
        PolygonStyle1.HatchColor = System.Drawing.Color.Black
        TextLabel1.Text = ""
        TextStyle1.FontSize = 12.0!
        TextStyle1.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle1.TextColor = System.Drawing.Color.Black
        TextStyle1.TextFont = New System.Drawing.Font("Arial", 12.0!)
        TextLabel1.TextStyle = TextStyle1
        PolygonStyle1.Label = TextLabel1
        LineStyle1.Color = System.Drawing.Color.Black
        LineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle1.Thickness = 1.0!
        PolygonStyle1.Outline = LineStyle1
        PolygonStyle1.OutlineColor = System.Drawing.Color.Black
        PolygonStyle1.OutlineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        PolygonStyle1.OutlineThickness = 1.0!
        Me.preview_rms.PolygonStyle = PolygonStyle1
        Me.SuperTooltip1.SetSuperTooltip(Me.preview_rms, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("preview_rms.SuperTooltip"), resources.GetString("preview_rms.SuperTooltip1"), resources.GetString("preview_rms.SuperTooltip2"), Global.Aegis.My.Resources.Resources.info_32x32, CType(resources.GetObject("preview_rms.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("preview_rms.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX11
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.WordWrap = True
        '
        'LabelX10
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.Name = "LabelX10"
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'PolygonEditorPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.image_warning)
        Me.Controls.Add(Me.ts_label)
        Me.Controls.Add(Me.lspb_outline)
        Me.Controls.Add(Me.txt_label_text)
        Me.Controls.Add(Me.LabelX14)
        Me.Controls.Add(Me.cp_hatch_color)
        Me.Controls.Add(Me.cp_bg)
        Me.Controls.Add(Me.LabelX9)
        Me.Controls.Add(Me.cb_hatch_style)
        Me.Controls.Add(Me.preview_rms)
        Me.Controls.Add(Me.LabelX11)
        Me.Controls.Add(Me.LabelX10)
        Me.Controls.Add(Me.LabelX6)
        Me.Name = "PolygonEditorPanel"
        CType(Me.image_warning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents image_warning As System.Windows.Forms.PictureBox
    Friend WithEvents ts_label As CalteNor.CustomTextStylePickerButton
    Friend WithEvents lspb_outline As CalteNor.CustomLineStylePickerButton
    Friend WithEvents txt_label_text As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cp_hatch_color As CalteNor.CustomColorPickerButton
    Friend WithEvents cp_bg As CalteNor.CustomColorPickerButton
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_hatch_style As Aegis.HatchBitmapComboBox
    Friend WithEvents preview_rms As Aegis.Controls.PolygonStyle.PolygonStylePreview
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX

End Class
End Namespace
