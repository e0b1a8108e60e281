<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectedRockView
    Inherits BaseGlobalDisplayUnitsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectedRockView))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx11 = New DevComponents.DotNetBar.PanelEx()
        Me.Label10 = New DevComponents.DotNetBar.LabelX()
        Me.Label21 = New DevComponents.DotNetBar.LabelX()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.Label18 = New DevComponents.DotNetBar.LabelX()
        Me.Label19 = New DevComponents.DotNetBar.LabelX()
        Me.Label17 = New DevComponents.DotNetBar.LabelX()
        Me.dui_dcs = New CalteNor.DoubleUnitInput3()
        Me.dui_dts = New CalteNor.DoubleUnitInput3()
        Me.dui_sts = New CalteNor.DoubleUnitInput3()
        Me.dui_ists = New CalteNor.DoubleUnitInput3()
        Me.dui_scs = New CalteNor.DoubleUnitInput3()
        Me.dui_iscs = New CalteNor.DoubleUnitInput3()
        Me.panel_explosive_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.Label26 = New DevComponents.DotNetBar.LabelX()
        Me.Label22 = New DevComponents.DotNetBar.LabelX()
        Me.dui_jrc = New CalteNor.DoubleUnitInput3()
        Me.dui_rqd = New CalteNor.DoubleUnitInput3()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.dui_density = New CalteNor.DoubleUnitInput3()
        Me.dui_specific_density = New CalteNor.DoubleUnitInput3()
        Me.Label8 = New DevComponents.DotNetBar.LabelX()
        Me.dui_insitu_block_size = New CalteNor.DoubleUnitInput3()
        Me.Label28 = New DevComponents.DotNetBar.LabelX()
        Me.dui_block_size_variance = New CalteNor.DoubleUnitInput3()
        Me.dui_rmr = New CalteNor.DoubleUnitInput3()
        Me.Label24 = New DevComponents.DotNetBar.LabelX()
        Me.Label2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.dui_crack_velocity = New CalteNor.DoubleUnitInput3()
        Me.Label13 = New DevComponents.DotNetBar.LabelX()
        Me.Label12 = New DevComponents.DotNetBar.LabelX()
        Me.Label11 = New DevComponents.DotNetBar.LabelX()
        Me.Label14 = New DevComponents.DotNetBar.LabelX()
        Me.Label16 = New DevComponents.DotNetBar.LabelX()
        Me.Label9 = New DevComponents.DotNetBar.LabelX()
        Me.Label15 = New DevComponents.DotNetBar.LabelX()
        Me.dui_poisson_ratio = New CalteNor.DoubleUnitInput3()
        Me.dui_swave = New CalteNor.DoubleUnitInput3()
        Me.dui_youngs_modulus = New CalteNor.DoubleUnitInput3()
        Me.dui_pwave = New CalteNor.DoubleUnitInput3()
        Me.dui_facture_index = New CalteNor.DoubleUnitInput3()
        Me.dui_shear_modulus = New CalteNor.DoubleUnitInput3()
        Me.dui_bulk_modulus = New CalteNor.DoubleUnitInput3()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_comments = New CalteNor.EnhancedRichTextbox()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_name = New CalteNor.ThemeEnabledTextBox()
        Me.Label33 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_alias = New CalteNor.ThemeEnabledTextBox()
        Me.Label27 = New DevComponents.DotNetBar.LabelX()
        Me.Label30 = New DevComponents.DotNetBar.LabelX()
        Me.Label29 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_datasource = New CalteNor.ThemeEnabledTextBox()
        Me.textbox_type = New CalteNor.ThemeEnabledTextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_explosive_parameters_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx11.SuspendLayout()
        Me.panel_explosive_parameters.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PanelEx11)
        Me.PanelEx1.Controls.Add(Me.panel_explosive_parameters)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.PanelEx5)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Controls.Add(Me.textbox_comments)
        Me.PanelEx1.Controls.Add(Me.PanelEx2)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.LabelX5)
        Me.PanelEx1.Controls.Add(Me.lbl_explosive_parameters_sub_heading)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PanelEx11
        '
        resources.ApplyResources(Me.PanelEx11, "PanelEx11")
        Me.PanelEx11.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx11.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx11.Controls.Add(Me.Label10)
        Me.PanelEx11.Controls.Add(Me.Label21)
        Me.PanelEx11.Controls.Add(Me.Label1)
        Me.PanelEx11.Controls.Add(Me.Label18)
        Me.PanelEx11.Controls.Add(Me.Label19)
        Me.PanelEx11.Controls.Add(Me.Label17)
        Me.PanelEx11.Controls.Add(Me.dui_dcs)
        Me.PanelEx11.Controls.Add(Me.dui_dts)
        Me.PanelEx11.Controls.Add(Me.dui_sts)
        Me.PanelEx11.Controls.Add(Me.dui_ists)
        Me.PanelEx11.Controls.Add(Me.dui_scs)
        Me.PanelEx11.Controls.Add(Me.dui_iscs)
        Me.PanelEx11.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx11.Name = "PanelEx11"
        Me.PanelEx11.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx11.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx11.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx11.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx11.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx11.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx11.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx11.Style.GradientAngle = 90
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label10.Name = "Label10"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label21.Name = "Label21"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label1.Name = "Label1"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label19.Name = "Label19"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label17.Name = "Label17"
        '
        'dui_dcs
        '
        resources.ApplyResources(Me.dui_dcs, "dui_dcs")
        Me.dui_dcs.BackColor = System.Drawing.Color.Transparent
        Me.dui_dcs.isInfinityDisplayed = False
        Me.dui_dcs.IsInputReadOnly = True
        Me.dui_dcs.isNaNDisplayed = False
        Me.dui_dcs.isZeroDisplayed = False
        Me.dui_dcs.Name = "dui_dcs"
        Me.dui_dcs.NumberOfSignificantDigits = 0
        Me.dui_dcs.PushButtonEnabled = True
        Me.dui_dcs.PushButtonImage = CType(resources.GetObject("dui_dcs.PushButtonImage"), System.Drawing.Image)
        Me.dui_dcs.TabStop = False
        Me.dui_dcs.WidthOfUnitSelector = 54
        '
        'dui_dts
        '
        resources.ApplyResources(Me.dui_dts, "dui_dts")
        Me.dui_dts.BackColor = System.Drawing.Color.Transparent
        Me.dui_dts.isInfinityDisplayed = False
        Me.dui_dts.IsInputReadOnly = True
        Me.dui_dts.isNaNDisplayed = False
        Me.dui_dts.isZeroDisplayed = False
        Me.dui_dts.Name = "dui_dts"
        Me.dui_dts.NumberOfSignificantDigits = 0
        Me.dui_dts.PushButtonEnabled = True
        Me.dui_dts.PushButtonImage = CType(resources.GetObject("dui_dts.PushButtonImage"), System.Drawing.Image)
        Me.dui_dts.TabStop = False
        Me.dui_dts.WidthOfUnitSelector = 54
        '
        'dui_sts
        '
        resources.ApplyResources(Me.dui_sts, "dui_sts")
        Me.dui_sts.BackColor = System.Drawing.Color.Transparent
        Me.dui_sts.isInfinityDisplayed = False
        Me.dui_sts.IsInputReadOnly = True
        Me.dui_sts.isNaNDisplayed = False
        Me.dui_sts.isZeroDisplayed = False
        Me.dui_sts.Name = "dui_sts"
        Me.dui_sts.NumberOfSignificantDigits = 0
        Me.dui_sts.PushButtonEnabled = True
        Me.dui_sts.PushButtonImage = Global.Aegis.My.Resources.Resources.edit_input_box_16x16
        Me.dui_sts.ShowRequiredInputHighlight = True
        Me.dui_sts.TabStop = False
        Me.dui_sts.WidthOfUnitSelector = 54
        '
        'dui_ists
        '
        resources.ApplyResources(Me.dui_ists, "dui_ists")
        Me.dui_ists.BackColor = System.Drawing.Color.Transparent
        Me.dui_ists.isInfinityDisplayed = False
        Me.dui_ists.IsInputReadOnly = True
        Me.dui_ists.isNaNDisplayed = False
        Me.dui_ists.isZeroDisplayed = False
        Me.dui_ists.Name = "dui_ists"
        Me.dui_ists.NumberOfSignificantDigits = 0
        Me.dui_ists.PushButtonEnabled = True
        Me.dui_ists.PushButtonImage = CType(resources.GetObject("dui_ists.PushButtonImage"), System.Drawing.Image)
        Me.dui_ists.TabStop = False
        Me.dui_ists.WidthOfUnitSelector = 54
        '
        'dui_scs
        '
        resources.ApplyResources(Me.dui_scs, "dui_scs")
        Me.dui_scs.BackColor = System.Drawing.Color.Transparent
        Me.dui_scs.isInfinityDisplayed = False
        Me.dui_scs.IsInputReadOnly = True
        Me.dui_scs.isNaNDisplayed = False
        Me.dui_scs.isZeroDisplayed = False
        Me.dui_scs.Name = "dui_scs"
        Me.dui_scs.NumberOfSignificantDigits = 0
        Me.dui_scs.PushButtonEnabled = True
        Me.dui_scs.PushButtonImage = Global.Aegis.My.Resources.Resources.edit_input_box_16x16
        Me.dui_scs.ShowRequiredInputHighlight = True
        Me.dui_scs.TabStop = False
        Me.dui_scs.WidthOfUnitSelector = 54
        '
        'dui_iscs
        '
        resources.ApplyResources(Me.dui_iscs, "dui_iscs")
        Me.dui_iscs.BackColor = System.Drawing.Color.Transparent
        Me.dui_iscs.isInfinityDisplayed = False
        Me.dui_iscs.IsInputReadOnly = True
        Me.dui_iscs.isNaNDisplayed = False
        Me.dui_iscs.isZeroDisplayed = False
        Me.dui_iscs.Name = "dui_iscs"
        Me.dui_iscs.NumberOfSignificantDigits = 0
        Me.dui_iscs.PushButtonEnabled = True
        Me.dui_iscs.PushButtonImage = CType(resources.GetObject("dui_iscs.PushButtonImage"), System.Drawing.Image)
        Me.dui_iscs.TabStop = False
        Me.dui_iscs.WidthOfUnitSelector = 54
        '
        'panel_explosive_parameters
        '
        resources.ApplyResources(Me.panel_explosive_parameters, "panel_explosive_parameters")
        Me.panel_explosive_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_explosive_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_explosive_parameters.Controls.Add(Me.Label26)
        Me.panel_explosive_parameters.Controls.Add(Me.Label22)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_jrc)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_rqd)
        Me.panel_explosive_parameters.Controls.Add(Me.Label5)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_density)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_specific_density)
        Me.panel_explosive_parameters.Controls.Add(Me.Label8)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_insitu_block_size)
        Me.panel_explosive_parameters.Controls.Add(Me.Label28)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_block_size_variance)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_rmr)
        Me.panel_explosive_parameters.Controls.Add(Me.Label24)
        Me.panel_explosive_parameters.Controls.Add(Me.Label2)
        Me.panel_explosive_parameters.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_explosive_parameters.Name = "panel_explosive_parameters"
        Me.panel_explosive_parameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_explosive_parameters.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_explosive_parameters.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_explosive_parameters.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_explosive_parameters.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_explosive_parameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_explosive_parameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_explosive_parameters.Style.GradientAngle = 90
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label26.Name = "Label26"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label22.Name = "Label22"
        '
        'dui_jrc
        '
        resources.ApplyResources(Me.dui_jrc, "dui_jrc")
        Me.dui_jrc.BackColor = System.Drawing.Color.Transparent
        Me.dui_jrc.isInfinityDisplayed = False
        Me.dui_jrc.IsInputReadOnly = True
        Me.dui_jrc.isNaNDisplayed = False
        Me.dui_jrc.isZeroDisplayed = False
        Me.dui_jrc.Name = "dui_jrc"
        Me.dui_jrc.NumberOfSignificantDigits = 0
        Me.dui_jrc.PushButtonEnabled = True
        Me.dui_jrc.PushButtonImage = CType(resources.GetObject("dui_jrc.PushButtonImage"), System.Drawing.Image)
        Me.dui_jrc.ShowRequiredInputHighlight = True
        Me.dui_jrc.TabStop = False
        Me.dui_jrc.WidthOfUnitSelector = 54
        '
        'dui_rqd
        '
        resources.ApplyResources(Me.dui_rqd, "dui_rqd")
        Me.dui_rqd.BackColor = System.Drawing.Color.Transparent
        Me.dui_rqd.isInfinityDisplayed = False
        Me.dui_rqd.IsInputReadOnly = True
        Me.dui_rqd.isNaNDisplayed = False
        Me.dui_rqd.isZeroDisplayed = False
        Me.dui_rqd.Name = "dui_rqd"
        Me.dui_rqd.NumberOfSignificantDigits = 0
        Me.dui_rqd.PushButtonEnabled = True
        Me.dui_rqd.PushButtonImage = CType(resources.GetObject("dui_rqd.PushButtonImage"), System.Drawing.Image)
        Me.dui_rqd.ShowRequiredInputHighlight = True
        Me.dui_rqd.TabStop = False
        Me.dui_rqd.WidthOfUnitSelector = 54
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label5.Name = "Label5"
        '
        'dui_density
        '
        resources.ApplyResources(Me.dui_density, "dui_density")
        Me.dui_density.BackColor = System.Drawing.Color.Transparent
        Me.dui_density.isInfinityDisplayed = False
        Me.dui_density.IsInputReadOnly = True
        Me.dui_density.isNaNDisplayed = False
        Me.dui_density.isZeroDisplayed = False
        Me.dui_density.Name = "dui_density"
        Me.dui_density.NumberOfSignificantDigits = 0
        Me.dui_density.PushButtonEnabled = True
        Me.dui_density.PushButtonImage = CType(resources.GetObject("dui_density.PushButtonImage"), System.Drawing.Image)
        Me.dui_density.ShowRequiredInputHighlight = True
        Me.dui_density.TabStop = False
        Me.dui_density.WidthOfUnitSelector = 54
        '
        'dui_specific_density
        '
        resources.ApplyResources(Me.dui_specific_density, "dui_specific_density")
        Me.dui_specific_density.BackColor = System.Drawing.Color.Transparent
        Me.dui_specific_density.isInfinityDisplayed = False
        Me.dui_specific_density.IsInputReadOnly = True
        Me.dui_specific_density.isNaNDisplayed = False
        Me.dui_specific_density.isZeroDisplayed = False
        Me.dui_specific_density.Name = "dui_specific_density"
        Me.dui_specific_density.NumberOfSignificantDigits = 0
        Me.dui_specific_density.PushButtonEnabled = True
        Me.dui_specific_density.PushButtonImage = Nothing
        Me.dui_specific_density.ShowRequiredInputHighlight = True
        Me.dui_specific_density.TabStop = False
        Me.dui_specific_density.WidthOfUnitSelector = 54
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label8.Name = "Label8"
        '
        'dui_insitu_block_size
        '
        resources.ApplyResources(Me.dui_insitu_block_size, "dui_insitu_block_size")
        Me.dui_insitu_block_size.BackColor = System.Drawing.Color.Transparent
        Me.dui_insitu_block_size.isInfinityDisplayed = False
        Me.dui_insitu_block_size.IsInputReadOnly = True
        Me.dui_insitu_block_size.isNaNDisplayed = False
        Me.dui_insitu_block_size.isZeroDisplayed = False
        Me.dui_insitu_block_size.Name = "dui_insitu_block_size"
        Me.dui_insitu_block_size.NumberOfSignificantDigits = 0
        Me.dui_insitu_block_size.PushButtonEnabled = True
        Me.dui_insitu_block_size.PushButtonImage = Nothing
        Me.dui_insitu_block_size.TabStop = False
        Me.dui_insitu_block_size.WidthOfUnitSelector = 54
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label28.Name = "Label28"
        '
        'dui_block_size_variance
        '
        resources.ApplyResources(Me.dui_block_size_variance, "dui_block_size_variance")
        Me.dui_block_size_variance.BackColor = System.Drawing.Color.Transparent
        Me.dui_block_size_variance.isInfinityDisplayed = False
        Me.dui_block_size_variance.IsInputReadOnly = True
        Me.dui_block_size_variance.isNaNDisplayed = False
        Me.dui_block_size_variance.isZeroDisplayed = False
        Me.dui_block_size_variance.Name = "dui_block_size_variance"
        Me.dui_block_size_variance.NumberOfSignificantDigits = 0
        Me.dui_block_size_variance.PushButtonEnabled = True
        Me.dui_block_size_variance.PushButtonImage = Nothing
        Me.dui_block_size_variance.TabStop = False
        Me.dui_block_size_variance.WidthOfUnitSelector = 54
        '
        'dui_rmr
        '
        resources.ApplyResources(Me.dui_rmr, "dui_rmr")
        Me.dui_rmr.BackColor = System.Drawing.Color.Transparent
        Me.dui_rmr.isInfinityDisplayed = False
        Me.dui_rmr.IsInputReadOnly = True
        Me.dui_rmr.isNaNDisplayed = False
        Me.dui_rmr.isZeroDisplayed = False
        Me.dui_rmr.Name = "dui_rmr"
        Me.dui_rmr.NumberOfSignificantDigits = 0
        Me.dui_rmr.PushButtonEnabled = True
        Me.dui_rmr.PushButtonImage = CType(resources.GetObject("dui_rmr.PushButtonImage"), System.Drawing.Image)
        Me.dui_rmr.ShowRequiredInputHighlight = True
        Me.dui_rmr.TabStop = False
        Me.dui_rmr.WidthOfUnitSelector = 54
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label24.Name = "Label24"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label2.Name = "Label2"
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.PaddingBottom = 10
        Me.LabelX2.PaddingLeft = 18
        Me.LabelX2.PaddingRight = 20
        Me.LabelX2.PaddingTop = 35
        Me.LabelX2.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelEx5
        '
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx5.Controls.Add(Me.LabelX1)
        Me.PanelEx5.Controls.Add(Me.dui_crack_velocity)
        Me.PanelEx5.Controls.Add(Me.Label13)
        Me.PanelEx5.Controls.Add(Me.Label12)
        Me.PanelEx5.Controls.Add(Me.Label11)
        Me.PanelEx5.Controls.Add(Me.Label14)
        Me.PanelEx5.Controls.Add(Me.Label16)
        Me.PanelEx5.Controls.Add(Me.Label9)
        Me.PanelEx5.Controls.Add(Me.Label15)
        Me.PanelEx5.Controls.Add(Me.dui_poisson_ratio)
        Me.PanelEx5.Controls.Add(Me.dui_swave)
        Me.PanelEx5.Controls.Add(Me.dui_youngs_modulus)
        Me.PanelEx5.Controls.Add(Me.dui_pwave)
        Me.PanelEx5.Controls.Add(Me.dui_facture_index)
        Me.PanelEx5.Controls.Add(Me.dui_shear_modulus)
        Me.PanelEx5.Controls.Add(Me.dui_bulk_modulus)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'dui_crack_velocity
        '
        resources.ApplyResources(Me.dui_crack_velocity, "dui_crack_velocity")
        Me.dui_crack_velocity.BackColor = System.Drawing.Color.Transparent
        Me.dui_crack_velocity.isInfinityDisplayed = False
        Me.dui_crack_velocity.IsInputReadOnly = True
        Me.dui_crack_velocity.isNaNDisplayed = False
        Me.dui_crack_velocity.isZeroDisplayed = False
        Me.dui_crack_velocity.Name = "dui_crack_velocity"
        Me.dui_crack_velocity.NumberOfSignificantDigits = 0
        Me.dui_crack_velocity.PushButtonEnabled = True
        Me.dui_crack_velocity.PushButtonImage = CType(resources.GetObject("dui_crack_velocity.PushButtonImage"), System.Drawing.Image)
        Me.dui_crack_velocity.TabStop = False
        Me.dui_crack_velocity.WidthOfUnitSelector = 54
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label11.Name = "Label11"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label14.Name = "Label14"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label16.Name = "Label16"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label9.Name = "Label9"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label15.Name = "Label15"
        '
        'dui_poisson_ratio
        '
        resources.ApplyResources(Me.dui_poisson_ratio, "dui_poisson_ratio")
        Me.dui_poisson_ratio.BackColor = System.Drawing.Color.Transparent
        Me.dui_poisson_ratio.isInfinityDisplayed = False
        Me.dui_poisson_ratio.IsInputReadOnly = True
        Me.dui_poisson_ratio.isNaNDisplayed = False
        Me.dui_poisson_ratio.isZeroDisplayed = False
        Me.dui_poisson_ratio.Name = "dui_poisson_ratio"
        Me.dui_poisson_ratio.NumberOfSignificantDigits = 0
        Me.dui_poisson_ratio.PushButtonEnabled = True
        Me.dui_poisson_ratio.PushButtonImage = CType(resources.GetObject("dui_poisson_ratio.PushButtonImage"), System.Drawing.Image)
        Me.dui_poisson_ratio.TabStop = False
        Me.dui_poisson_ratio.WidthOfUnitSelector = 54
        '
        'dui_swave
        '
        resources.ApplyResources(Me.dui_swave, "dui_swave")
        Me.dui_swave.BackColor = System.Drawing.Color.Transparent
        Me.dui_swave.isInfinityDisplayed = False
        Me.dui_swave.IsInputReadOnly = True
        Me.dui_swave.isNaNDisplayed = False
        Me.dui_swave.isZeroDisplayed = False
        Me.dui_swave.Name = "dui_swave"
        Me.dui_swave.NumberOfSignificantDigits = 0
        Me.dui_swave.PushButtonEnabled = True
        Me.dui_swave.PushButtonImage = CType(resources.GetObject("dui_swave.PushButtonImage"), System.Drawing.Image)
        Me.dui_swave.ShowRequiredInputHighlight = True
        Me.dui_swave.TabStop = False
        Me.dui_swave.WidthOfUnitSelector = 54
        '
        'dui_youngs_modulus
        '
        resources.ApplyResources(Me.dui_youngs_modulus, "dui_youngs_modulus")
        Me.dui_youngs_modulus.BackColor = System.Drawing.Color.Transparent
        Me.dui_youngs_modulus.isInfinityDisplayed = False
        Me.dui_youngs_modulus.IsInputReadOnly = True
        Me.dui_youngs_modulus.isNaNDisplayed = False
        Me.dui_youngs_modulus.isZeroDisplayed = False
        Me.dui_youngs_modulus.Name = "dui_youngs_modulus"
        Me.dui_youngs_modulus.NumberOfSignificantDigits = 0
        Me.dui_youngs_modulus.PushButtonEnabled = True
        Me.dui_youngs_modulus.PushButtonImage = CType(resources.GetObject("dui_youngs_modulus.PushButtonImage"), System.Drawing.Image)
        Me.dui_youngs_modulus.TabStop = False
        Me.dui_youngs_modulus.WidthOfUnitSelector = 54
        '
        'dui_pwave
        '
        resources.ApplyResources(Me.dui_pwave, "dui_pwave")
        Me.dui_pwave.BackColor = System.Drawing.Color.Transparent
        Me.dui_pwave.isInfinityDisplayed = False
        Me.dui_pwave.IsInputReadOnly = True
        Me.dui_pwave.isNaNDisplayed = False
        Me.dui_pwave.isZeroDisplayed = False
        Me.dui_pwave.Name = "dui_pwave"
        Me.dui_pwave.NumberOfSignificantDigits = 0
        Me.dui_pwave.PushButtonEnabled = True
        Me.dui_pwave.PushButtonImage = CType(resources.GetObject("dui_pwave.PushButtonImage"), System.Drawing.Image)
        Me.dui_pwave.ShowRequiredInputHighlight = True
        Me.dui_pwave.TabStop = False
        Me.dui_pwave.WidthOfUnitSelector = 54
        '
        'dui_facture_index
        '
        resources.ApplyResources(Me.dui_facture_index, "dui_facture_index")
        Me.dui_facture_index.BackColor = System.Drawing.Color.Transparent
        Me.dui_facture_index.isInfinityDisplayed = False
        Me.dui_facture_index.IsInputReadOnly = True
        Me.dui_facture_index.isNaNDisplayed = False
        Me.dui_facture_index.isZeroDisplayed = False
        Me.dui_facture_index.Name = "dui_facture_index"
        Me.dui_facture_index.NumberOfSignificantDigits = 0
        Me.dui_facture_index.PushButtonEnabled = True
        Me.dui_facture_index.PushButtonImage = CType(resources.GetObject("dui_facture_index.PushButtonImage"), System.Drawing.Image)
        Me.dui_facture_index.TabStop = False
        Me.dui_facture_index.WidthOfUnitSelector = 54
        '
        'dui_shear_modulus
        '
        resources.ApplyResources(Me.dui_shear_modulus, "dui_shear_modulus")
        Me.dui_shear_modulus.BackColor = System.Drawing.Color.Transparent
        Me.dui_shear_modulus.isInfinityDisplayed = False
        Me.dui_shear_modulus.IsInputReadOnly = True
        Me.dui_shear_modulus.isNaNDisplayed = False
        Me.dui_shear_modulus.isZeroDisplayed = False
        Me.dui_shear_modulus.Name = "dui_shear_modulus"
        Me.dui_shear_modulus.NumberOfSignificantDigits = 0
        Me.dui_shear_modulus.PushButtonEnabled = True
        Me.dui_shear_modulus.PushButtonImage = CType(resources.GetObject("dui_shear_modulus.PushButtonImage"), System.Drawing.Image)
        Me.dui_shear_modulus.TabStop = False
        Me.dui_shear_modulus.WidthOfUnitSelector = 54
        '
        'dui_bulk_modulus
        '
        resources.ApplyResources(Me.dui_bulk_modulus, "dui_bulk_modulus")
        Me.dui_bulk_modulus.BackColor = System.Drawing.Color.Transparent
        Me.dui_bulk_modulus.isInfinityDisplayed = False
        Me.dui_bulk_modulus.IsInputReadOnly = True
        Me.dui_bulk_modulus.isNaNDisplayed = False
        Me.dui_bulk_modulus.isZeroDisplayed = False
        Me.dui_bulk_modulus.Name = "dui_bulk_modulus"
        Me.dui_bulk_modulus.NumberOfSignificantDigits = 0
        Me.dui_bulk_modulus.PushButtonEnabled = True
        Me.dui_bulk_modulus.PushButtonImage = CType(resources.GetObject("dui_bulk_modulus.PushButtonImage"), System.Drawing.Image)
        Me.dui_bulk_modulus.TabStop = False
        Me.dui_bulk_modulus.WidthOfUnitSelector = 54
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.PaddingBottom = 10
        Me.LabelX4.PaddingLeft = 18
        Me.LabelX4.PaddingRight = 20
        Me.LabelX4.PaddingTop = 35
        Me.LabelX4.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'textbox_comments
        '
        resources.ApplyResources(Me.textbox_comments, "textbox_comments")
        Me.textbox_comments.BackColorRichTextBox = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.textbox_comments.BackgroundStyle.Class = "TextBoxBorder"
        Me.textbox_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_comments.Name = "textbox_comments"
        Me.textbox_comments.ReadOnly = True
        Me.textbox_comments.RichText = "textbox_comments"
        Me.textbox_comments.Rtf = "textbox_comments"
        Me.textbox_comments.TabStop = False
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.textbox_name)
        Me.PanelEx2.Controls.Add(Me.Label33)
        Me.PanelEx2.Controls.Add(Me.textbox_alias)
        Me.PanelEx2.Controls.Add(Me.Label27)
        Me.PanelEx2.Controls.Add(Me.Label30)
        Me.PanelEx2.Controls.Add(Me.Label29)
        Me.PanelEx2.Controls.Add(Me.textbox_datasource)
        Me.PanelEx2.Controls.Add(Me.textbox_type)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'textbox_name
        '
        resources.ApplyResources(Me.textbox_name, "textbox_name")
        Me.textbox_name.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_name.Border.Class = "TextBoxBorder"
        Me.textbox_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_name.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_name.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_name.ButtonCustom.Image = CType(resources.GetObject("textbox_name.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_name.ButtonCustom.Text = resources.GetString("textbox_name.ButtonCustom.Text")
        Me.textbox_name.ButtonCustom.Tooltip = resources.GetString("textbox_name.ButtonCustom.Tooltip")
        Me.textbox_name.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_name.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_name.ButtonCustom2.Image = CType(resources.GetObject("textbox_name.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_name.ButtonCustom2.Text = resources.GetString("textbox_name.ButtonCustom2.Text")
        Me.textbox_name.ButtonCustom2.Tooltip = resources.GetString("textbox_name.ButtonCustom2.Tooltip")
        Me.textbox_name.Name = "textbox_name"
        Me.textbox_name.PreventEnterBeep = True
        Me.textbox_name.ReadOnly = True
        Me.textbox_name.TabStop = False
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label33.Name = "Label33"
        '
        'textbox_alias
        '
        resources.ApplyResources(Me.textbox_alias, "textbox_alias")
        Me.textbox_alias.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_alias.Border.Class = "TextBoxBorder"
        Me.textbox_alias.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_alias.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_alias.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_alias.ButtonCustom.Image = CType(resources.GetObject("textbox_alias.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_alias.ButtonCustom.Text = resources.GetString("textbox_alias.ButtonCustom.Text")
        Me.textbox_alias.ButtonCustom.Tooltip = resources.GetString("textbox_alias.ButtonCustom.Tooltip")
        Me.textbox_alias.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_alias.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_alias.ButtonCustom2.Image = CType(resources.GetObject("textbox_alias.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_alias.ButtonCustom2.Text = resources.GetString("textbox_alias.ButtonCustom2.Text")
        Me.textbox_alias.ButtonCustom2.Tooltip = resources.GetString("textbox_alias.ButtonCustom2.Tooltip")
        Me.textbox_alias.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox_alias.Name = "textbox_alias"
        Me.textbox_alias.PreventEnterBeep = True
        Me.textbox_alias.ReadOnly = True
        Me.textbox_alias.TabStop = False
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label27.Name = "Label27"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label30.Name = "Label30"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label29.Name = "Label29"
        '
        'textbox_datasource
        '
        resources.ApplyResources(Me.textbox_datasource, "textbox_datasource")
        Me.textbox_datasource.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_datasource.Border.Class = "TextBoxBorder"
        Me.textbox_datasource.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_datasource.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_datasource.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_datasource.ButtonCustom.Image = CType(resources.GetObject("textbox_datasource.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_datasource.ButtonCustom.Text = resources.GetString("textbox_datasource.ButtonCustom.Text")
        Me.textbox_datasource.ButtonCustom.Tooltip = resources.GetString("textbox_datasource.ButtonCustom.Tooltip")
        Me.textbox_datasource.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_datasource.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_datasource.ButtonCustom2.Image = CType(resources.GetObject("textbox_datasource.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_datasource.ButtonCustom2.Text = resources.GetString("textbox_datasource.ButtonCustom2.Text")
        Me.textbox_datasource.ButtonCustom2.Tooltip = resources.GetString("textbox_datasource.ButtonCustom2.Tooltip")
        Me.textbox_datasource.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox_datasource.Name = "textbox_datasource"
        Me.textbox_datasource.PreventEnterBeep = True
        Me.textbox_datasource.ReadOnly = True
        Me.textbox_datasource.TabStop = False
        '
        'textbox_type
        '
        resources.ApplyResources(Me.textbox_type, "textbox_type")
        Me.textbox_type.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_type.Border.Class = "TextBoxBorder"
        Me.textbox_type.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_type.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_type.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_type.ButtonCustom.Image = CType(resources.GetObject("textbox_type.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_type.ButtonCustom.Text = resources.GetString("textbox_type.ButtonCustom.Text")
        Me.textbox_type.ButtonCustom.Tooltip = resources.GetString("textbox_type.ButtonCustom.Tooltip")
        Me.textbox_type.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_type.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_type.ButtonCustom2.Image = CType(resources.GetObject("textbox_type.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_type.ButtonCustom2.Text = resources.GetString("textbox_type.ButtonCustom2.Text")
        Me.textbox_type.ButtonCustom2.Tooltip = resources.GetString("textbox_type.ButtonCustom2.Tooltip")
        Me.textbox_type.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox_type.Name = "textbox_type"
        Me.textbox_type.PreventEnterBeep = True
        Me.textbox_type.ReadOnly = True
        Me.textbox_type.TabStop = False
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingBottom = 10
        Me.LabelX3.PaddingLeft = 18
        Me.LabelX3.PaddingRight = 20
        Me.LabelX3.PaddingTop = 15
        Me.LabelX3.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.PaddingBottom = 2
        Me.LabelX5.PaddingRight = 20
        Me.LabelX5.PaddingTop = 15
        Me.LabelX5.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'lbl_explosive_parameters_sub_heading
        '
        resources.ApplyResources(Me.lbl_explosive_parameters_sub_heading, "lbl_explosive_parameters_sub_heading")
        Me.lbl_explosive_parameters_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_explosive_parameters_sub_heading.Name = "lbl_explosive_parameters_sub_heading"
        Me.lbl_explosive_parameters_sub_heading.PaddingBottom = 10
        Me.lbl_explosive_parameters_sub_heading.PaddingLeft = 18
        Me.lbl_explosive_parameters_sub_heading.PaddingRight = 20
        Me.lbl_explosive_parameters_sub_heading.PaddingTop = 15
        Me.lbl_explosive_parameters_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'SelectedRockView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "SelectedRockView"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.PanelEx11.ResumeLayout(False)
        Me.PanelEx11.PerformLayout()
        Me.panel_explosive_parameters.ResumeLayout(False)
        Me.panel_explosive_parameters.PerformLayout()
        Me.PanelEx5.ResumeLayout(False)
        Me.PanelEx5.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_ists As CalteNor.DoubleUnitInput3
    Friend WithEvents Label19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_iscs As CalteNor.DoubleUnitInput3
    Friend WithEvents Label10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_scs As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_sts As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_dcs As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_dts As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_density As CalteNor.DoubleUnitInput3
    Friend WithEvents Label22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_jrc As CalteNor.DoubleUnitInput3
    Friend WithEvents Label28 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_rqd As CalteNor.DoubleUnitInput3
    Friend WithEvents Label26 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_rmr As CalteNor.DoubleUnitInput3
    Friend WithEvents Label24 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_specific_density As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_block_size_variance As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label33 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_alias As CalteNor.ThemeEnabledTextBox
    Friend WithEvents Label27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label30 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label29 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_datasource As CalteNor.ThemeEnabledTextBox
    Friend WithEvents textbox_type As CalteNor.ThemeEnabledTextBox
    Friend WithEvents lbl_explosive_parameters_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_comments As CalteNor.EnhancedRichTextbox
    Friend WithEvents Label11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_swave As CalteNor.DoubleUnitInput3
    Friend WithEvents Label15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_youngs_modulus As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_bulk_modulus As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_pwave As CalteNor.DoubleUnitInput3
    Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx11 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_explosive_parameters As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_poisson_ratio As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_facture_index As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_shear_modulus As CalteNor.DoubleUnitInput3
    Friend WithEvents Label14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_insitu_block_size As CalteNor.DoubleUnitInput3
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_name As CalteNor.ThemeEnabledTextBox
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_crack_velocity As CalteNor.DoubleUnitInput3
End Class
