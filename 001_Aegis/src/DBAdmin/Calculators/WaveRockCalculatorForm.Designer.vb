Imports DevComponents.DotNetBar.Controls
Namespace DBAdmin.Calculators
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WaveRockCalculatorForm
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WaveRockCalculatorForm))
        Dim dtMinMaxCompareYoungsModulus As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompare As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxComparePoissonsRatio As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareBulkModulus As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareShearModulus As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareDTS As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareDCS As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareFractureIndex As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareInSituTS As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareVp As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareDensity As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareSCS As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompareSTS As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim dtMinMaxCompare1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.InSituCompressiveStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.YoungsModulusTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PoissonsRatioTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.BulkModulusTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.ShearModulusTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DynamicTensileStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DynamicCompressiveStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.FractureIndexTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.InsituTensileStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupPanel6 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.NameInput = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.AliasTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.DataSourceTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TypeTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PWaveVelocityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DensityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StaticTensileStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StaticCompressiveStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SWaveVelocityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.okButton = New System.Windows.Forms.Button()
        Me.GroupPanel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.PictureBox2)
        Me.GroupPanel1.Controls.Add(Me.InSituCompressiveStrengthTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label6)
        Me.GroupPanel1.Controls.Add(Me.Label14)
        Me.GroupPanel1.Controls.Add(Me.YoungsModulusTextbox)
        Me.GroupPanel1.Controls.Add(Me.PictureBox1)
        Me.GroupPanel1.Controls.Add(Me.PoissonsRatioTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label15)
        Me.GroupPanel1.Controls.Add(Me.BulkModulusTextbox)
        Me.GroupPanel1.Controls.Add(Me.ShearModulusTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label13)
        Me.GroupPanel1.Controls.Add(Me.DynamicTensileStrengthTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label10)
        Me.GroupPanel1.Controls.Add(Me.DynamicCompressiveStrengthTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label11)
        Me.GroupPanel1.Controls.Add(Me.FractureIndexTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label8)
        Me.GroupPanel1.Controls.Add(Me.Label9)
        Me.GroupPanel1.Controls.Add(Me.InsituTensileStrengthTextbox)
        Me.GroupPanel1.Controls.Add(Me.Label7)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        '
        '
        '
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 1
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
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Image = Global.Aegis.My.Resources.Resources.P_waves
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'InSituCompressiveStrengthTextbox
        '
        resources.ApplyResources(Me.InSituCompressiveStrengthTextbox, "InSituCompressiveStrengthTextbox")
        Me.InSituCompressiveStrengthTextbox.BackColor = System.Drawing.Color.Transparent
        Me.InSituCompressiveStrengthTextbox.DefaultUnit = "psi"
        Me.InSituCompressiveStrengthTextbox.DisplayBaseUnits = True
        Me.InSituCompressiveStrengthTextbox.IsEditable = True
        dtMinMaxCompareYoungsModulus.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareYoungsModulus.MinimumValue = -1.7976931348623157E+308R
        Me.InSituCompressiveStrengthTextbox.MinMaxCompare = dtMinMaxCompareYoungsModulus
        Me.InSituCompressiveStrengthTextbox.Name = "InSituCompressiveStrengthTextbox"
        Me.InSituCompressiveStrengthTextbox.NumericTextBoxWidth = 55
        Me.InSituCompressiveStrengthTextbox.RoundingProvider = Nothing
        Me.InSituCompressiveStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.InSituCompressiveStrengthTextbox.TextboxEnabled = False
        Me.InSituCompressiveStrengthTextbox.Units = Nothing
        Me.InSituCompressiveStrengthTextbox.Value = 0.0R
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Name = "Label6"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Name = "Label14"
        '
        'YoungsModulusTextbox
        '
        resources.ApplyResources(Me.YoungsModulusTextbox, "YoungsModulusTextbox")
        Me.YoungsModulusTextbox.BackColor = System.Drawing.Color.Transparent
        Me.YoungsModulusTextbox.DefaultUnit = "psi"
        Me.YoungsModulusTextbox.DisplayBaseUnits = True
        Me.YoungsModulusTextbox.IsEditable = True
        dtMinMaxCompare.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompare.MinimumValue = -1.7976931348623157E+308R
        Me.YoungsModulusTextbox.MinMaxCompare = dtMinMaxCompare
        Me.YoungsModulusTextbox.Name = "YoungsModulusTextbox"
        Me.YoungsModulusTextbox.NumericTextBoxWidth = 55
        Me.YoungsModulusTextbox.RoundingProvider = Nothing
        Me.YoungsModulusTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.YoungsModulusTextbox.TextboxEnabled = False
        Me.YoungsModulusTextbox.Units = Nothing
        Me.YoungsModulusTextbox.Value = 0.0R
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = Global.Aegis.My.Resources.Resources.Seismographs_256x256
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'PoissonsRatioTextbox
        '
        resources.ApplyResources(Me.PoissonsRatioTextbox, "PoissonsRatioTextbox")
        Me.PoissonsRatioTextbox.BackColor = System.Drawing.Color.Transparent
        Me.PoissonsRatioTextbox.DefaultUnit = "psi"
        Me.PoissonsRatioTextbox.DisplayBaseUnits = True
        Me.PoissonsRatioTextbox.IsEditable = True
        dtMinMaxComparePoissonsRatio.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxComparePoissonsRatio.MinimumValue = -1.7976931348623157E+308R
        Me.PoissonsRatioTextbox.MinMaxCompare = dtMinMaxComparePoissonsRatio
        Me.PoissonsRatioTextbox.Name = "PoissonsRatioTextbox"
        Me.PoissonsRatioTextbox.NumericTextBoxWidth = 55
        Me.PoissonsRatioTextbox.RoundingProvider = Nothing
        Me.PoissonsRatioTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.PoissonsRatioTextbox.TextboxEnabled = False
        Me.PoissonsRatioTextbox.Units = Nothing
        Me.PoissonsRatioTextbox.Value = 0.0R
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Name = "Label15"
        '
        'BulkModulusTextbox
        '
        resources.ApplyResources(Me.BulkModulusTextbox, "BulkModulusTextbox")
        Me.BulkModulusTextbox.BackColor = System.Drawing.Color.Transparent
        Me.BulkModulusTextbox.DefaultUnit = "psi"
        Me.BulkModulusTextbox.DisplayBaseUnits = True
        Me.BulkModulusTextbox.IsEditable = True
        dtMinMaxCompareBulkModulus.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareBulkModulus.MinimumValue = -1.7976931348623157E+308R
        Me.BulkModulusTextbox.MinMaxCompare = dtMinMaxCompareBulkModulus
        Me.BulkModulusTextbox.Name = "BulkModulusTextbox"
        Me.BulkModulusTextbox.NumericTextBoxWidth = 55
        Me.BulkModulusTextbox.RoundingProvider = Nothing
        Me.BulkModulusTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.BulkModulusTextbox.TextboxEnabled = False
        Me.BulkModulusTextbox.Units = Nothing
        Me.BulkModulusTextbox.Value = 0.0R
        '
        'ShearModulusTextbox
        '
        resources.ApplyResources(Me.ShearModulusTextbox, "ShearModulusTextbox")
        Me.ShearModulusTextbox.BackColor = System.Drawing.Color.Transparent
        Me.ShearModulusTextbox.DefaultUnit = "psi"
        Me.ShearModulusTextbox.DisplayBaseUnits = True
        Me.ShearModulusTextbox.IsEditable = True
        dtMinMaxCompareShearModulus.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareShearModulus.MinimumValue = -1.7976931348623157E+308R
        Me.ShearModulusTextbox.MinMaxCompare = dtMinMaxCompareShearModulus
        Me.ShearModulusTextbox.Name = "ShearModulusTextbox"
        Me.ShearModulusTextbox.NumericTextBoxWidth = 55
        Me.ShearModulusTextbox.RoundingProvider = Nothing
        Me.ShearModulusTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.ShearModulusTextbox.TextboxEnabled = False
        Me.ShearModulusTextbox.Units = Nothing
        Me.ShearModulusTextbox.Value = 0.0R
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Name = "Label13"
        '
        'DynamicTensileStrengthTextbox
        '
        resources.ApplyResources(Me.DynamicTensileStrengthTextbox, "DynamicTensileStrengthTextbox")
        Me.DynamicTensileStrengthTextbox.BackColor = System.Drawing.Color.Transparent
        Me.DynamicTensileStrengthTextbox.DefaultUnit = "psi"
        Me.DynamicTensileStrengthTextbox.DisplayBaseUnits = True
        Me.DynamicTensileStrengthTextbox.IsEditable = True
        dtMinMaxCompareDTS.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareDTS.MinimumValue = -1.7976931348623157E+308R
        Me.DynamicTensileStrengthTextbox.MinMaxCompare = dtMinMaxCompareDTS
        Me.DynamicTensileStrengthTextbox.Name = "DynamicTensileStrengthTextbox"
        Me.DynamicTensileStrengthTextbox.NumericTextBoxWidth = 55
        Me.DynamicTensileStrengthTextbox.RoundingProvider = Nothing
        Me.DynamicTensileStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.DynamicTensileStrengthTextbox.TextboxEnabled = False
        Me.DynamicTensileStrengthTextbox.Units = Nothing
        Me.DynamicTensileStrengthTextbox.Value = 0.0R
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Name = "Label10"
        '
        'DynamicCompressiveStrengthTextbox
        '
        resources.ApplyResources(Me.DynamicCompressiveStrengthTextbox, "DynamicCompressiveStrengthTextbox")
        Me.DynamicCompressiveStrengthTextbox.BackColor = System.Drawing.Color.Transparent
        Me.DynamicCompressiveStrengthTextbox.DefaultUnit = "psi"
        Me.DynamicCompressiveStrengthTextbox.DisplayBaseUnits = True
        Me.DynamicCompressiveStrengthTextbox.IsEditable = True
        dtMinMaxCompareDCS.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareDCS.MinimumValue = -1.7976931348623157E+308R
        Me.DynamicCompressiveStrengthTextbox.MinMaxCompare = dtMinMaxCompareDCS
        Me.DynamicCompressiveStrengthTextbox.Name = "DynamicCompressiveStrengthTextbox"
        Me.DynamicCompressiveStrengthTextbox.NumericTextBoxWidth = 55
        Me.DynamicCompressiveStrengthTextbox.RoundingProvider = Nothing
        Me.DynamicCompressiveStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.DynamicCompressiveStrengthTextbox.TextboxEnabled = False
        Me.DynamicCompressiveStrengthTextbox.Units = Nothing
        Me.DynamicCompressiveStrengthTextbox.Value = 0.0R
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Name = "Label11"
        '
        'FractureIndexTextbox
        '
        resources.ApplyResources(Me.FractureIndexTextbox, "FractureIndexTextbox")
        Me.FractureIndexTextbox.BackColor = System.Drawing.Color.Transparent
        Me.FractureIndexTextbox.DefaultUnit = "psi"
        Me.FractureIndexTextbox.DisplayBaseUnits = True
        Me.FractureIndexTextbox.IsEditable = True
        dtMinMaxCompareFractureIndex.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareFractureIndex.MinimumValue = -1.7976931348623157E+308R
        Me.FractureIndexTextbox.MinMaxCompare = dtMinMaxCompareFractureIndex
        Me.FractureIndexTextbox.Name = "FractureIndexTextbox"
        Me.FractureIndexTextbox.NumericTextBoxWidth = 55
        Me.FractureIndexTextbox.RoundingProvider = Nothing
        Me.FractureIndexTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.FractureIndexTextbox.TextboxEnabled = False
        Me.FractureIndexTextbox.Units = Nothing
        Me.FractureIndexTextbox.Value = 0.0R
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Name = "Label9"
        '
        'InsituTensileStrengthTextbox
        '
        resources.ApplyResources(Me.InsituTensileStrengthTextbox, "InsituTensileStrengthTextbox")
        Me.InsituTensileStrengthTextbox.BackColor = System.Drawing.Color.Transparent
        Me.InsituTensileStrengthTextbox.DefaultUnit = "psi"
        Me.InsituTensileStrengthTextbox.DisplayBaseUnits = True
        Me.InsituTensileStrengthTextbox.IsEditable = True
        dtMinMaxCompareInSituTS.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareInSituTS.MinimumValue = -1.7976931348623157E+308R
        Me.InsituTensileStrengthTextbox.MinMaxCompare = dtMinMaxCompareInSituTS
        Me.InsituTensileStrengthTextbox.Name = "InsituTensileStrengthTextbox"
        Me.InsituTensileStrengthTextbox.NumericTextBoxWidth = 55
        Me.InsituTensileStrengthTextbox.RoundingProvider = Nothing
        Me.InsituTensileStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.InsituTensileStrengthTextbox.TextboxEnabled = False
        Me.InsituTensileStrengthTextbox.Units = Nothing
        Me.InsituTensileStrengthTextbox.Value = 0.0R
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Name = "Label7"
        '
        'GroupPanel6
        '
        resources.ApplyResources(Me.GroupPanel6, "GroupPanel6")
        Me.GroupPanel6.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.GroupPanel6.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel6.Controls.Add(Me.NameInput)
        Me.GroupPanel6.Controls.Add(Me.AliasTextBox)
        Me.GroupPanel6.Controls.Add(Me.Label30)
        Me.GroupPanel6.Controls.Add(Me.DataSourceTextBox)
        Me.GroupPanel6.Controls.Add(Me.TypeTextBox)
        Me.GroupPanel6.Controls.Add(Me.Label29)
        Me.GroupPanel6.Controls.Add(Me.Label33)
        Me.GroupPanel6.Controls.Add(Me.Label27)
        Me.GroupPanel6.Controls.Add(Me.Label5)
        Me.GroupPanel6.Controls.Add(Me.PWaveVelocityTextbox)
        Me.GroupPanel6.Controls.Add(Me.Label4)
        Me.GroupPanel6.Controls.Add(Me.DensityTextbox)
        Me.GroupPanel6.Controls.Add(Me.Label2)
        Me.GroupPanel6.Controls.Add(Me.StaticTensileStrengthTextbox)
        Me.GroupPanel6.Controls.Add(Me.Label1)
        Me.GroupPanel6.Controls.Add(Me.StaticCompressiveStrengthTextbox)
        Me.GroupPanel6.Controls.Add(Me.Label3)
        Me.GroupPanel6.Controls.Add(Me.SWaveVelocityTextbox)
        Me.GroupPanel6.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel6.DrawTitleBox = False
        Me.GroupPanel6.Name = "GroupPanel6"
        '
        '
        '
        Me.GroupPanel6.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel6.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel6.Style.BackColorGradientAngle = 90
        Me.GroupPanel6.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderBottomWidth = 1
        Me.GroupPanel6.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.GroupPanel6.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderLeftWidth = 1
        Me.GroupPanel6.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderRightWidth = 1
        Me.GroupPanel6.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderTopWidth = 1
        Me.GroupPanel6.Style.CornerDiameter = 1
        Me.GroupPanel6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel6.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel6.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel6.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel6.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'NameInput
        '
        resources.ApplyResources(Me.NameInput, "NameInput")
        '
        '
        '
        Me.NameInput.Border.Class = "TextBoxBorder"
        Me.NameInput.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.NameInput.ButtonCustom.DisplayPosition = CType(resources.GetObject("NameInput.ButtonCustom.DisplayPosition"), Integer)
        Me.NameInput.ButtonCustom.Image = CType(resources.GetObject("NameInput.ButtonCustom.Image"), System.Drawing.Image)
        Me.NameInput.ButtonCustom.Text = resources.GetString("NameInput.ButtonCustom.Text")
        Me.NameInput.ButtonCustom.Tooltip = resources.GetString("NameInput.ButtonCustom.Tooltip")
        '
        '
        '
        Me.NameInput.ButtonCustom2.DisplayPosition = CType(resources.GetObject("NameInput.ButtonCustom2.DisplayPosition"), Integer)
        Me.NameInput.ButtonCustom2.Image = CType(resources.GetObject("NameInput.ButtonCustom2.Image"), System.Drawing.Image)
        Me.NameInput.ButtonCustom2.Text = resources.GetString("NameInput.ButtonCustom2.Text")
        Me.NameInput.ButtonCustom2.Tooltip = resources.GetString("NameInput.ButtonCustom2.Tooltip")
        Me.NameInput.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NameInput.Name = "NameInput"
        Me.NameInput.PreventEnterBeep = True
        '
        'AliasTextBox
        '
        resources.ApplyResources(Me.AliasTextBox, "AliasTextBox")
        '
        '
        '
        Me.AliasTextBox.Border.Class = "TextBoxBorder"
        Me.AliasTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.AliasTextBox.ButtonCustom.DisplayPosition = CType(resources.GetObject("AliasTextBox.ButtonCustom.DisplayPosition"), Integer)
        Me.AliasTextBox.ButtonCustom.Image = CType(resources.GetObject("AliasTextBox.ButtonCustom.Image"), System.Drawing.Image)
        Me.AliasTextBox.ButtonCustom.Text = resources.GetString("AliasTextBox.ButtonCustom.Text")
        Me.AliasTextBox.ButtonCustom.Tooltip = resources.GetString("AliasTextBox.ButtonCustom.Tooltip")
        '
        '
        '
        Me.AliasTextBox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("AliasTextBox.ButtonCustom2.DisplayPosition"), Integer)
        Me.AliasTextBox.ButtonCustom2.Image = CType(resources.GetObject("AliasTextBox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.AliasTextBox.ButtonCustom2.Text = resources.GetString("AliasTextBox.ButtonCustom2.Text")
        Me.AliasTextBox.ButtonCustom2.Tooltip = resources.GetString("AliasTextBox.ButtonCustom2.Tooltip")
        Me.AliasTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AliasTextBox.Name = "AliasTextBox"
        Me.AliasTextBox.PreventEnterBeep = True
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Name = "Label30"
        '
        'DataSourceTextBox
        '
        resources.ApplyResources(Me.DataSourceTextBox, "DataSourceTextBox")
        '
        '
        '
        Me.DataSourceTextBox.Border.Class = "TextBoxBorder"
        Me.DataSourceTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DataSourceTextBox.ButtonCustom.DisplayPosition = CType(resources.GetObject("DataSourceTextBox.ButtonCustom.DisplayPosition"), Integer)
        Me.DataSourceTextBox.ButtonCustom.Image = CType(resources.GetObject("DataSourceTextBox.ButtonCustom.Image"), System.Drawing.Image)
        Me.DataSourceTextBox.ButtonCustom.Text = resources.GetString("DataSourceTextBox.ButtonCustom.Text")
        Me.DataSourceTextBox.ButtonCustom.Tooltip = resources.GetString("DataSourceTextBox.ButtonCustom.Tooltip")
        '
        '
        '
        Me.DataSourceTextBox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DataSourceTextBox.ButtonCustom2.DisplayPosition"), Integer)
        Me.DataSourceTextBox.ButtonCustom2.Image = CType(resources.GetObject("DataSourceTextBox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DataSourceTextBox.ButtonCustom2.Text = resources.GetString("DataSourceTextBox.ButtonCustom2.Text")
        Me.DataSourceTextBox.ButtonCustom2.Tooltip = resources.GetString("DataSourceTextBox.ButtonCustom2.Tooltip")
        Me.DataSourceTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DataSourceTextBox.Name = "DataSourceTextBox"
        Me.DataSourceTextBox.PreventEnterBeep = True
        '
        'TypeTextBox
        '
        resources.ApplyResources(Me.TypeTextBox, "TypeTextBox")
        '
        '
        '
        Me.TypeTextBox.Border.Class = "TextBoxBorder"
        Me.TypeTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TypeTextBox.ButtonCustom.DisplayPosition = CType(resources.GetObject("TypeTextBox.ButtonCustom.DisplayPosition"), Integer)
        Me.TypeTextBox.ButtonCustom.Image = CType(resources.GetObject("TypeTextBox.ButtonCustom.Image"), System.Drawing.Image)
        Me.TypeTextBox.ButtonCustom.Text = resources.GetString("TypeTextBox.ButtonCustom.Text")
        Me.TypeTextBox.ButtonCustom.Tooltip = resources.GetString("TypeTextBox.ButtonCustom.Tooltip")
        '
        '
        '
        Me.TypeTextBox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TypeTextBox.ButtonCustom2.DisplayPosition"), Integer)
        Me.TypeTextBox.ButtonCustom2.Image = CType(resources.GetObject("TypeTextBox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.TypeTextBox.ButtonCustom2.Text = resources.GetString("TypeTextBox.ButtonCustom2.Text")
        Me.TypeTextBox.ButtonCustom2.Tooltip = resources.GetString("TypeTextBox.ButtonCustom2.Tooltip")
        Me.TypeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TypeTextBox.Name = "TypeTextBox"
        Me.TypeTextBox.PreventEnterBeep = True
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Name = "Label29"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Name = "Label33"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Name = "Label27"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Name = "Label5"
        '
        'PWaveVelocityTextbox
        '
        resources.ApplyResources(Me.PWaveVelocityTextbox, "PWaveVelocityTextbox")
        Me.PWaveVelocityTextbox.BackColor = System.Drawing.Color.Transparent
        Me.PWaveVelocityTextbox.DefaultUnit = "psi"
        Me.PWaveVelocityTextbox.DisplayBaseUnits = True
        Me.PWaveVelocityTextbox.IsEditable = True
        dtMinMaxCompareVp.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareVp.MinimumValue = -1.7976931348623157E+308R
        Me.PWaveVelocityTextbox.MinMaxCompare = dtMinMaxCompareVp
        Me.PWaveVelocityTextbox.Name = "PWaveVelocityTextbox"
        Me.PWaveVelocityTextbox.NumericTextBoxWidth = 55
        Me.PWaveVelocityTextbox.RoundingProvider = Nothing
        Me.PWaveVelocityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.PWaveVelocityTextbox.TextboxEnabled = True
        Me.PWaveVelocityTextbox.Units = Nothing
        Me.PWaveVelocityTextbox.Value = 0.0R
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Name = "Label4"
        '
        'DensityTextbox
        '
        resources.ApplyResources(Me.DensityTextbox, "DensityTextbox")
        Me.DensityTextbox.BackColor = System.Drawing.Color.Transparent
        Me.DensityTextbox.DefaultUnit = "psi"
        Me.DensityTextbox.DisplayBaseUnits = True
        Me.DensityTextbox.IsEditable = True
        dtMinMaxCompareDensity.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareDensity.MinimumValue = -1.7976931348623157E+308R
        Me.DensityTextbox.MinMaxCompare = dtMinMaxCompareDensity
        Me.DensityTextbox.Name = "DensityTextbox"
        Me.DensityTextbox.NumericTextBoxWidth = 55
        Me.DensityTextbox.RoundingProvider = Nothing
        Me.DensityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.DensityTextbox.TextboxEnabled = True
        Me.DensityTextbox.Units = Nothing
        Me.DensityTextbox.Value = 0.0R
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'StaticTensileStrengthTextbox
        '
        resources.ApplyResources(Me.StaticTensileStrengthTextbox, "StaticTensileStrengthTextbox")
        Me.StaticTensileStrengthTextbox.BackColor = System.Drawing.Color.Transparent
        Me.StaticTensileStrengthTextbox.DefaultUnit = "psi"
        Me.StaticTensileStrengthTextbox.DisplayBaseUnits = True
        Me.StaticTensileStrengthTextbox.IsEditable = True
        dtMinMaxCompareSCS.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareSCS.MinimumValue = -1.7976931348623157E+308R
        Me.StaticTensileStrengthTextbox.MinMaxCompare = dtMinMaxCompareSCS
        Me.StaticTensileStrengthTextbox.Name = "StaticTensileStrengthTextbox"
        Me.StaticTensileStrengthTextbox.NumericTextBoxWidth = 55
        Me.StaticTensileStrengthTextbox.RoundingProvider = Nothing
        Me.StaticTensileStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.StaticTensileStrengthTextbox.TextboxEnabled = True
        Me.StaticTensileStrengthTextbox.Units = Nothing
        Me.StaticTensileStrengthTextbox.Value = 0.0R
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'StaticCompressiveStrengthTextbox
        '
        resources.ApplyResources(Me.StaticCompressiveStrengthTextbox, "StaticCompressiveStrengthTextbox")
        Me.StaticCompressiveStrengthTextbox.BackColor = System.Drawing.Color.Transparent
        Me.StaticCompressiveStrengthTextbox.DefaultUnit = "psi"
        Me.StaticCompressiveStrengthTextbox.DisplayBaseUnits = True
        Me.StaticCompressiveStrengthTextbox.IsEditable = True
        dtMinMaxCompareSTS.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompareSTS.MinimumValue = -1.7976931348623157E+308R
        Me.StaticCompressiveStrengthTextbox.MinMaxCompare = dtMinMaxCompareSTS
        Me.StaticCompressiveStrengthTextbox.Name = "StaticCompressiveStrengthTextbox"
        Me.StaticCompressiveStrengthTextbox.NumericTextBoxWidth = 55
        Me.StaticCompressiveStrengthTextbox.RoundingProvider = Nothing
        Me.StaticCompressiveStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.StaticCompressiveStrengthTextbox.TextboxEnabled = True
        Me.StaticCompressiveStrengthTextbox.Units = Nothing
        Me.StaticCompressiveStrengthTextbox.Value = 0.0R
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Name = "Label3"
        '
        'SWaveVelocityTextbox
        '
        resources.ApplyResources(Me.SWaveVelocityTextbox, "SWaveVelocityTextbox")
        Me.SWaveVelocityTextbox.BackColor = System.Drawing.Color.Transparent
        Me.SWaveVelocityTextbox.DefaultUnit = "psi"
        Me.SWaveVelocityTextbox.DisplayBaseUnits = True
        Me.SWaveVelocityTextbox.IsEditable = True
        dtMinMaxCompare1.MaximumValue = 1.7976931348623157E+308R
        dtMinMaxCompare1.MinimumValue = -1.7976931348623157E+308R
        Me.SWaveVelocityTextbox.MinMaxCompare = dtMinMaxCompare1
        Me.SWaveVelocityTextbox.Name = "SWaveVelocityTextbox"
        Me.SWaveVelocityTextbox.NumericTextBoxWidth = 55
        Me.SWaveVelocityTextbox.RoundingProvider = Nothing
        Me.SWaveVelocityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.SWaveVelocityTextbox.TextboxEnabled = True
        Me.SWaveVelocityTextbox.Units = Nothing
        Me.SWaveVelocityTextbox.Value = 0.0R
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Cancel_Button)
        Me.Panel1.Controls.Add(Me.okButton)
        Me.Panel1.Name = "Panel1"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.Name = "okButton"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'WaveRockCalculatorForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GroupPanel1)
        Me.Controls.Add(Me.GroupPanel6)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "WaveRockCalculatorForm"
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel6.ResumeLayout(False)
        Me.GroupPanel6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents InSituCompressiveStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents YoungsModulusTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents PoissonsRatioTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label15 As Label
    Friend WithEvents BulkModulusTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents ShearModulusTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label13 As Label
    Friend WithEvents DynamicTensileStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label10 As Label
    Friend WithEvents DynamicCompressiveStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label11 As Label
    Friend WithEvents FractureIndexTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents InsituTensileStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupPanel6 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Label5 As Label
    Friend WithEvents PWaveVelocityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label4 As Label
    Friend WithEvents SWaveVelocityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label3 As Label
    Friend WithEvents DensityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label2 As Label
    Friend WithEvents StaticTensileStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label1 As Label
    Friend WithEvents StaticCompressiveStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents okButton As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents AliasTextBox As TextBoxX
    Friend WithEvents Label30 As Label
    Friend WithEvents DataSourceTextBox As TextBoxX
    Friend WithEvents TypeTextBox As TextBoxX
    Friend WithEvents Label29 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents NameInput As TextBoxX
End Class
End Namespace
