Namespace DBAdmin.Calculators
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class ModulusRockCalculatorForm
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModulusRockCalculatorForm))
            Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer6 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer7 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer8 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer9 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer10 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer11 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer12 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer13 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer14 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer15 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer16 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer17 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer18 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer19 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer20 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Dim DoubleMinMaxComparer21 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
            Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
            Me.Label5 = New System.Windows.Forms.Label()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.StaticCompressiveStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.StaticTensileStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.DensityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label6 = New System.Windows.Forms.Label()
            Me.PoissonsRatioTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label7 = New System.Windows.Forms.Label()
            Me.YoungsModulusTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Panel1 = New System.Windows.Forms.Panel()
            Me.Cancel_Button = New System.Windows.Forms.Button()
            Me.okButton = New System.Windows.Forms.Button()
            Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
            Me.DecayFactorComponentTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label20 = New System.Windows.Forms.Label()
            Me.DecayFactorFractureIndexTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label21 = New System.Windows.Forms.Label()
            Me.PoissonDecayFactorTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label19 = New System.Windows.Forms.Label()
            Me.BreakRateTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label18 = New System.Windows.Forms.Label()
            Me.CompressibilityFactorTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label16 = New System.Windows.Forms.Label()
            Me.StiffnessFactorTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label17 = New System.Windows.Forms.Label()
            Me.PictureBox1 = New System.Windows.Forms.PictureBox()
            Me.Label14 = New System.Windows.Forms.Label()
            Me.InsituCompressiveStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.Label15 = New System.Windows.Forms.Label()
            Me.Label4 = New System.Windows.Forms.Label()
            Me.Label12 = New System.Windows.Forms.Label()
            Me.Label13 = New System.Windows.Forms.Label()
            Me.Label10 = New System.Windows.Forms.Label()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Label11 = New System.Windows.Forms.Label()
            Me.Label8 = New System.Windows.Forms.Label()
            Me.Label9 = New System.Windows.Forms.Label()
            Me.SWaveVelocityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.PWaveVelocityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.InsituTensileStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.CrackVelocityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.FractureIndexTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.DynamicCompressiveStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.DynamicTensileStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.ShearModulusTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.BulkModulusTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
            Me.GroupPanel1.SuspendLayout()
            Me.Panel1.SuspendLayout()
            Me.GroupPanel2.SuspendLayout()
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'GroupPanel1
            '
            resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
            '
            '
            '
            Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
            Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.GroupPanel1.Controls.Add(Me.Label5)
            Me.GroupPanel1.Controls.Add(Me.Label3)
            Me.GroupPanel1.Controls.Add(Me.Label2)
            Me.GroupPanel1.Controls.Add(Me.StaticCompressiveStrengthTextbox)
            Me.GroupPanel1.Controls.Add(Me.StaticTensileStrengthTextbox)
            Me.GroupPanel1.Controls.Add(Me.DensityTextbox)
            Me.GroupPanel1.Controls.Add(Me.Label6)
            Me.GroupPanel1.Controls.Add(Me.PoissonsRatioTextbox)
            Me.GroupPanel1.Controls.Add(Me.Label7)
            Me.GroupPanel1.Controls.Add(Me.YoungsModulusTextbox)
            Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
            Me.GroupPanel1.DrawTitleBox = False
            Me.GroupPanel1.Name = "GroupPanel1"
            '
            '
            '
            Me.GroupPanel1.Style.BackColor = System.Drawing.SystemColors.Control
            Me.GroupPanel1.Style.BackColor2 = System.Drawing.SystemColors.Control
            Me.GroupPanel1.Style.BackColorGradientAngle = 90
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
            Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
            'Label5
            '
            resources.ApplyResources(Me.Label5, "Label5")
            Me.Label5.BackColor = System.Drawing.Color.Transparent
            Me.Label5.Name = "Label5"
            '
            'Label3
            '
            resources.ApplyResources(Me.Label3, "Label3")
            Me.Label3.BackColor = System.Drawing.Color.Transparent
            Me.Label3.Name = "Label3"
            '
            'Label2
            '
            resources.ApplyResources(Me.Label2, "Label2")
            Me.Label2.BackColor = System.Drawing.Color.Transparent
            Me.Label2.Name = "Label2"
            '
            'StaticCompressiveStrengthTextbox
            '
            resources.ApplyResources(Me.StaticCompressiveStrengthTextbox, "StaticCompressiveStrengthTextbox")
            Me.StaticCompressiveStrengthTextbox.BackColor = System.Drawing.Color.Transparent
            Me.StaticCompressiveStrengthTextbox.DefaultUnit = "Pa"
            Me.StaticCompressiveStrengthTextbox.DisplayBaseUnits = True
            Me.StaticCompressiveStrengthTextbox.IsEditable = True
            DoubleMinMaxComparer1.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer1.MinimumValue = Double.MinValue
            Me.StaticCompressiveStrengthTextbox.MinMaxCompare = DoubleMinMaxComparer1
            Me.StaticCompressiveStrengthTextbox.Name = "StaticCompressiveStrengthTextbox"
            Me.StaticCompressiveStrengthTextbox.NumericTextBoxWidth = 55
            Me.StaticCompressiveStrengthTextbox.RoundingProvider = Nothing
            Me.StaticCompressiveStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.StaticCompressiveStrengthTextbox.TextboxEnabled = True
            Me.StaticCompressiveStrengthTextbox.Units = Nothing
            Me.StaticCompressiveStrengthTextbox.Value = 0R
            '
            'StaticTensileStrengthTextbox
            '
            resources.ApplyResources(Me.StaticTensileStrengthTextbox, "StaticTensileStrengthTextbox")
            Me.StaticTensileStrengthTextbox.BackColor = System.Drawing.Color.Transparent
            Me.StaticTensileStrengthTextbox.DefaultUnit = "Pa"
            Me.StaticTensileStrengthTextbox.DisplayBaseUnits = True
            Me.StaticTensileStrengthTextbox.IsEditable = True
            DoubleMinMaxComparer2.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer2.MinimumValue = Double.MinValue
            Me.StaticTensileStrengthTextbox.MinMaxCompare = DoubleMinMaxComparer2
            Me.StaticTensileStrengthTextbox.Name = "StaticTensileStrengthTextbox"
            Me.StaticTensileStrengthTextbox.NumericTextBoxWidth = 55
            Me.StaticTensileStrengthTextbox.RoundingProvider = Nothing
            Me.StaticTensileStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.StaticTensileStrengthTextbox.TextboxEnabled = True
            Me.StaticTensileStrengthTextbox.Units = Nothing
            Me.StaticTensileStrengthTextbox.Value = 0R
            '
            'DensityTextbox
            '
            resources.ApplyResources(Me.DensityTextbox, "DensityTextbox")
            Me.DensityTextbox.BackColor = System.Drawing.Color.Transparent
            Me.DensityTextbox.DefaultUnit = "Pa"
            Me.DensityTextbox.DisplayBaseUnits = True
            Me.DensityTextbox.IsEditable = True
            DoubleMinMaxComparer3.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer3.MinimumValue = Double.MinValue
            Me.DensityTextbox.MinMaxCompare = DoubleMinMaxComparer3
            Me.DensityTextbox.Name = "DensityTextbox"
            Me.DensityTextbox.NumericTextBoxWidth = 55
            Me.DensityTextbox.RoundingProvider = Nothing
            Me.DensityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.DensityTextbox.TextboxEnabled = True
            Me.DensityTextbox.Units = Nothing
            Me.DensityTextbox.Value = 0R
            '
            'Label6
            '
            resources.ApplyResources(Me.Label6, "Label6")
            Me.Label6.BackColor = System.Drawing.Color.Transparent
            Me.Label6.Name = "Label6"
            '
            'PoissonsRatioTextbox
            '
            resources.ApplyResources(Me.PoissonsRatioTextbox, "PoissonsRatioTextbox")
            Me.PoissonsRatioTextbox.BackColor = System.Drawing.Color.Transparent
            Me.PoissonsRatioTextbox.DefaultUnit = "Pa"
            Me.PoissonsRatioTextbox.DisplayBaseUnits = True
            Me.PoissonsRatioTextbox.IsEditable = True
            DoubleMinMaxComparer4.MaximumValue = 0.45R
            DoubleMinMaxComparer4.MinimumValue = 0.05R
            Me.PoissonsRatioTextbox.MinMaxCompare = DoubleMinMaxComparer4
            Me.PoissonsRatioTextbox.Name = "PoissonsRatioTextbox"
            Me.PoissonsRatioTextbox.NumericTextBoxWidth = 55
            Me.PoissonsRatioTextbox.RoundingProvider = Nothing
            Me.PoissonsRatioTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.PoissonsRatioTextbox.TextboxEnabled = True
            Me.PoissonsRatioTextbox.Units = Nothing
            Me.PoissonsRatioTextbox.Value = 0R
            '
            'Label7
            '
            resources.ApplyResources(Me.Label7, "Label7")
            Me.Label7.BackColor = System.Drawing.Color.Transparent
            Me.Label7.Name = "Label7"
            '
            'YoungsModulusTextbox
            '
            resources.ApplyResources(Me.YoungsModulusTextbox, "YoungsModulusTextbox")
            Me.YoungsModulusTextbox.BackColor = System.Drawing.Color.Transparent
            Me.YoungsModulusTextbox.DefaultUnit = "Pa"
            Me.YoungsModulusTextbox.DisplayBaseUnits = True
            Me.YoungsModulusTextbox.IsEditable = True
            DoubleMinMaxComparer5.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer5.MinimumValue = 0R
            Me.YoungsModulusTextbox.MinMaxCompare = DoubleMinMaxComparer5
            Me.YoungsModulusTextbox.Name = "YoungsModulusTextbox"
            Me.YoungsModulusTextbox.NumericTextBoxWidth = 55
            Me.YoungsModulusTextbox.RoundingProvider = Nothing
            Me.YoungsModulusTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.YoungsModulusTextbox.TextboxEnabled = True
            Me.YoungsModulusTextbox.Units = Nothing
            Me.YoungsModulusTextbox.Value = 0R
            '
            'Panel1
            '
            resources.ApplyResources(Me.Panel1, "Panel1")
            Me.Panel1.BackColor = System.Drawing.Color.Transparent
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
            'GroupPanel2
            '
            resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
            '
            '
            '
            Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
            Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.GroupPanel2.Controls.Add(Me.DecayFactorComponentTextBox)
            Me.GroupPanel2.Controls.Add(Me.Label20)
            Me.GroupPanel2.Controls.Add(Me.DecayFactorFractureIndexTextBox)
            Me.GroupPanel2.Controls.Add(Me.Label21)
            Me.GroupPanel2.Controls.Add(Me.PoissonDecayFactorTextbox)
            Me.GroupPanel2.Controls.Add(Me.Label19)
            Me.GroupPanel2.Controls.Add(Me.BreakRateTextbox)
            Me.GroupPanel2.Controls.Add(Me.Label18)
            Me.GroupPanel2.Controls.Add(Me.CompressibilityFactorTextbox)
            Me.GroupPanel2.Controls.Add(Me.Label16)
            Me.GroupPanel2.Controls.Add(Me.StiffnessFactorTextbox)
            Me.GroupPanel2.Controls.Add(Me.Label17)
            Me.GroupPanel2.Controls.Add(Me.PictureBox1)
            Me.GroupPanel2.Controls.Add(Me.Label14)
            Me.GroupPanel2.Controls.Add(Me.InsituCompressiveStrengthTextbox)
            Me.GroupPanel2.Controls.Add(Me.Label15)
            Me.GroupPanel2.Controls.Add(Me.Label4)
            Me.GroupPanel2.Controls.Add(Me.Label12)
            Me.GroupPanel2.Controls.Add(Me.Label13)
            Me.GroupPanel2.Controls.Add(Me.Label10)
            Me.GroupPanel2.Controls.Add(Me.Label1)
            Me.GroupPanel2.Controls.Add(Me.Label11)
            Me.GroupPanel2.Controls.Add(Me.Label8)
            Me.GroupPanel2.Controls.Add(Me.Label9)
            Me.GroupPanel2.Controls.Add(Me.SWaveVelocityTextbox)
            Me.GroupPanel2.Controls.Add(Me.PWaveVelocityTextbox)
            Me.GroupPanel2.Controls.Add(Me.InsituTensileStrengthTextbox)
            Me.GroupPanel2.Controls.Add(Me.CrackVelocityTextbox)
            Me.GroupPanel2.Controls.Add(Me.FractureIndexTextbox)
            Me.GroupPanel2.Controls.Add(Me.DynamicCompressiveStrengthTextbox)
            Me.GroupPanel2.Controls.Add(Me.DynamicTensileStrengthTextbox)
            Me.GroupPanel2.Controls.Add(Me.ShearModulusTextbox)
            Me.GroupPanel2.Controls.Add(Me.BulkModulusTextbox)
            Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
            Me.GroupPanel2.DrawTitleBox = False
            Me.GroupPanel2.Name = "GroupPanel2"
            '
            '
            '
            Me.GroupPanel2.Style.BackColor = System.Drawing.SystemColors.Control
            Me.GroupPanel2.Style.BackColor2 = System.Drawing.SystemColors.Control
            Me.GroupPanel2.Style.BackColorGradientAngle = 90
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
            Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
            '
            'DecayFactorComponentTextBox
            '
            resources.ApplyResources(Me.DecayFactorComponentTextBox, "DecayFactorComponentTextBox")
            Me.DecayFactorComponentTextBox.BackColor = System.Drawing.Color.Transparent
            Me.DecayFactorComponentTextBox.DefaultUnit = "Pa"
            Me.DecayFactorComponentTextBox.DisplayBaseUnits = True
            Me.DecayFactorComponentTextBox.IsEditable = True
            DoubleMinMaxComparer6.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer6.MinimumValue = Double.MinValue
            Me.DecayFactorComponentTextBox.MinMaxCompare = DoubleMinMaxComparer6
            Me.DecayFactorComponentTextBox.Name = "DecayFactorComponentTextBox"
            Me.DecayFactorComponentTextBox.NumericTextBoxWidth = 55
            Me.DecayFactorComponentTextBox.RoundingProvider = Nothing
            Me.DecayFactorComponentTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.DecayFactorComponentTextBox.TextboxEnabled = False
            Me.DecayFactorComponentTextBox.Units = Nothing
            Me.DecayFactorComponentTextBox.Value = 0R
            '
            'Label20
            '
            resources.ApplyResources(Me.Label20, "Label20")
            Me.Label20.BackColor = System.Drawing.Color.Transparent
            Me.Label20.Name = "Label20"
            '
            'DecayFactorFractureIndexTextBox
            '
            resources.ApplyResources(Me.DecayFactorFractureIndexTextBox, "DecayFactorFractureIndexTextBox")
            Me.DecayFactorFractureIndexTextBox.BackColor = System.Drawing.Color.Transparent
            Me.DecayFactorFractureIndexTextBox.DefaultUnit = "Pa"
            Me.DecayFactorFractureIndexTextBox.DisplayBaseUnits = True
            Me.DecayFactorFractureIndexTextBox.IsEditable = True
            DoubleMinMaxComparer7.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer7.MinimumValue = Double.MinValue
            Me.DecayFactorFractureIndexTextBox.MinMaxCompare = DoubleMinMaxComparer7
            Me.DecayFactorFractureIndexTextBox.Name = "DecayFactorFractureIndexTextBox"
            Me.DecayFactorFractureIndexTextBox.NumericTextBoxWidth = 55
            Me.DecayFactorFractureIndexTextBox.RoundingProvider = Nothing
            Me.DecayFactorFractureIndexTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.DecayFactorFractureIndexTextBox.TextboxEnabled = False
            Me.DecayFactorFractureIndexTextBox.Units = Nothing
            Me.DecayFactorFractureIndexTextBox.Value = 0R
            '
            'Label21
            '
            resources.ApplyResources(Me.Label21, "Label21")
            Me.Label21.BackColor = System.Drawing.Color.Transparent
            Me.Label21.Name = "Label21"
            '
            'PoissonDecayFactorTextbox
            '
            resources.ApplyResources(Me.PoissonDecayFactorTextbox, "PoissonDecayFactorTextbox")
            Me.PoissonDecayFactorTextbox.BackColor = System.Drawing.Color.Transparent
            Me.PoissonDecayFactorTextbox.DefaultUnit = "Pa"
            Me.PoissonDecayFactorTextbox.DisplayBaseUnits = True
            Me.PoissonDecayFactorTextbox.IsEditable = True
            DoubleMinMaxComparer8.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer8.MinimumValue = Double.MinValue
            Me.PoissonDecayFactorTextbox.MinMaxCompare = DoubleMinMaxComparer8
            Me.PoissonDecayFactorTextbox.Name = "PoissonDecayFactorTextbox"
            Me.PoissonDecayFactorTextbox.NumericTextBoxWidth = 55
            Me.PoissonDecayFactorTextbox.RoundingProvider = Nothing
            Me.PoissonDecayFactorTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.PoissonDecayFactorTextbox.TextboxEnabled = False
            Me.PoissonDecayFactorTextbox.Units = Nothing
            Me.PoissonDecayFactorTextbox.Value = 0R
            '
            'Label19
            '
            resources.ApplyResources(Me.Label19, "Label19")
            Me.Label19.BackColor = System.Drawing.Color.Transparent
            Me.Label19.Name = "Label19"
            '
            'BreakRateTextbox
            '
            resources.ApplyResources(Me.BreakRateTextbox, "BreakRateTextbox")
            Me.BreakRateTextbox.BackColor = System.Drawing.Color.Transparent
            Me.BreakRateTextbox.DefaultUnit = "Pa"
            Me.BreakRateTextbox.DisplayBaseUnits = True
            Me.BreakRateTextbox.IsEditable = True
            DoubleMinMaxComparer9.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer9.MinimumValue = Double.MinValue
            Me.BreakRateTextbox.MinMaxCompare = DoubleMinMaxComparer9
            Me.BreakRateTextbox.Name = "BreakRateTextbox"
            Me.BreakRateTextbox.NumericTextBoxWidth = 55
            Me.BreakRateTextbox.RoundingProvider = Nothing
            Me.BreakRateTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.BreakRateTextbox.TextboxEnabled = False
            Me.BreakRateTextbox.Units = Nothing
            Me.BreakRateTextbox.Value = 0R
            '
            'Label18
            '
            resources.ApplyResources(Me.Label18, "Label18")
            Me.Label18.BackColor = System.Drawing.Color.Transparent
            Me.Label18.Name = "Label18"
            '
            'CompressibilityFactorTextbox
            '
            resources.ApplyResources(Me.CompressibilityFactorTextbox, "CompressibilityFactorTextbox")
            Me.CompressibilityFactorTextbox.BackColor = System.Drawing.Color.Transparent
            Me.CompressibilityFactorTextbox.DefaultUnit = "Pa"
            Me.CompressibilityFactorTextbox.DisplayBaseUnits = True
            Me.CompressibilityFactorTextbox.IsEditable = True
            DoubleMinMaxComparer10.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer10.MinimumValue = Double.MinValue
            Me.CompressibilityFactorTextbox.MinMaxCompare = DoubleMinMaxComparer10
            Me.CompressibilityFactorTextbox.Name = "CompressibilityFactorTextbox"
            Me.CompressibilityFactorTextbox.NumericTextBoxWidth = 55
            Me.CompressibilityFactorTextbox.RoundingProvider = Nothing
            Me.CompressibilityFactorTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.CompressibilityFactorTextbox.TextboxEnabled = False
            Me.CompressibilityFactorTextbox.Units = Nothing
            Me.CompressibilityFactorTextbox.Value = 0R
            '
            'Label16
            '
            resources.ApplyResources(Me.Label16, "Label16")
            Me.Label16.BackColor = System.Drawing.Color.Transparent
            Me.Label16.Name = "Label16"
            '
            'StiffnessFactorTextbox
            '
            resources.ApplyResources(Me.StiffnessFactorTextbox, "StiffnessFactorTextbox")
            Me.StiffnessFactorTextbox.BackColor = System.Drawing.Color.Transparent
            Me.StiffnessFactorTextbox.DefaultUnit = "Pa"
            Me.StiffnessFactorTextbox.DisplayBaseUnits = True
            Me.StiffnessFactorTextbox.IsEditable = True
            DoubleMinMaxComparer11.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer11.MinimumValue = Double.MinValue
            Me.StiffnessFactorTextbox.MinMaxCompare = DoubleMinMaxComparer11
            Me.StiffnessFactorTextbox.Name = "StiffnessFactorTextbox"
            Me.StiffnessFactorTextbox.NumericTextBoxWidth = 55
            Me.StiffnessFactorTextbox.RoundingProvider = Nothing
            Me.StiffnessFactorTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.StiffnessFactorTextbox.TextboxEnabled = False
            Me.StiffnessFactorTextbox.Units = Nothing
            Me.StiffnessFactorTextbox.Value = 0R
            '
            'Label17
            '
            resources.ApplyResources(Me.Label17, "Label17")
            Me.Label17.BackColor = System.Drawing.Color.Transparent
            Me.Label17.Name = "Label17"
            '
            'PictureBox1
            '
            resources.ApplyResources(Me.PictureBox1, "PictureBox1")
            Me.PictureBox1.Image = My.Resources.Resources.P_waves
            Me.PictureBox1.Name = "PictureBox1"
            Me.PictureBox1.TabStop = False
            '
            'Label14
            '
            resources.ApplyResources(Me.Label14, "Label14")
            Me.Label14.Name = "Label14"
            '
            'InsituCompressiveStrengthTextbox
            '
            resources.ApplyResources(Me.InsituCompressiveStrengthTextbox, "InsituCompressiveStrengthTextbox")
            Me.InsituCompressiveStrengthTextbox.DefaultUnit = "Pa"
            Me.InsituCompressiveStrengthTextbox.DisplayBaseUnits = True
            Me.InsituCompressiveStrengthTextbox.IsEditable = True
            DoubleMinMaxComparer12.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer12.MinimumValue = Double.MinValue
            Me.InsituCompressiveStrengthTextbox.MinMaxCompare = DoubleMinMaxComparer12
            Me.InsituCompressiveStrengthTextbox.Name = "InsituCompressiveStrengthTextbox"
            Me.InsituCompressiveStrengthTextbox.NumericTextBoxWidth = 55
            Me.InsituCompressiveStrengthTextbox.RoundingProvider = Nothing
            Me.InsituCompressiveStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.InsituCompressiveStrengthTextbox.TextboxEnabled = False
            Me.InsituCompressiveStrengthTextbox.Units = Nothing
            Me.InsituCompressiveStrengthTextbox.Value = 0R
            '
            'Label15
            '
            resources.ApplyResources(Me.Label15, "Label15")
            Me.Label15.Name = "Label15"
            '
            'Label4
            '
            resources.ApplyResources(Me.Label4, "Label4")
            Me.Label4.BackColor = System.Drawing.Color.Transparent
            Me.Label4.Name = "Label4"
            '
            'Label12
            '
            resources.ApplyResources(Me.Label12, "Label12")
            Me.Label12.Name = "Label12"
            '
            'Label13
            '
            resources.ApplyResources(Me.Label13, "Label13")
            Me.Label13.Name = "Label13"
            '
            'Label10
            '
            resources.ApplyResources(Me.Label10, "Label10")
            Me.Label10.Name = "Label10"
            '
            'Label1
            '
            resources.ApplyResources(Me.Label1, "Label1")
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            Me.Label1.Name = "Label1"
            '
            'Label11
            '
            resources.ApplyResources(Me.Label11, "Label11")
            Me.Label11.Name = "Label11"
            '
            'Label8
            '
            resources.ApplyResources(Me.Label8, "Label8")
            Me.Label8.Name = "Label8"
            '
            'Label9
            '
            resources.ApplyResources(Me.Label9, "Label9")
            Me.Label9.Name = "Label9"
            '
            'SWaveVelocityTextbox
            '
            resources.ApplyResources(Me.SWaveVelocityTextbox, "SWaveVelocityTextbox")
            Me.SWaveVelocityTextbox.BackColor = System.Drawing.Color.Transparent
            Me.SWaveVelocityTextbox.DefaultUnit = "Pa"
            Me.SWaveVelocityTextbox.DisplayBaseUnits = True
            Me.SWaveVelocityTextbox.IsEditable = True
            DoubleMinMaxComparer13.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer13.MinimumValue = Double.MinValue
            Me.SWaveVelocityTextbox.MinMaxCompare = DoubleMinMaxComparer13
            Me.SWaveVelocityTextbox.Name = "SWaveVelocityTextbox"
            Me.SWaveVelocityTextbox.NumericTextBoxWidth = 55
            Me.SWaveVelocityTextbox.RoundingProvider = Nothing
            Me.SWaveVelocityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.SWaveVelocityTextbox.TextboxEnabled = False
            Me.SWaveVelocityTextbox.Units = Nothing
            Me.SWaveVelocityTextbox.Value = 0R
            '
            'PWaveVelocityTextbox
            '
            resources.ApplyResources(Me.PWaveVelocityTextbox, "PWaveVelocityTextbox")
            Me.PWaveVelocityTextbox.BackColor = System.Drawing.Color.Transparent
            Me.PWaveVelocityTextbox.DefaultUnit = "Pa"
            Me.PWaveVelocityTextbox.DisplayBaseUnits = True
            Me.PWaveVelocityTextbox.IsEditable = True
            DoubleMinMaxComparer14.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer14.MinimumValue = Double.MinValue
            Me.PWaveVelocityTextbox.MinMaxCompare = DoubleMinMaxComparer14
            Me.PWaveVelocityTextbox.Name = "PWaveVelocityTextbox"
            Me.PWaveVelocityTextbox.NumericTextBoxWidth = 55
            Me.PWaveVelocityTextbox.RoundingProvider = Nothing
            Me.PWaveVelocityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.PWaveVelocityTextbox.TextboxEnabled = False
            Me.PWaveVelocityTextbox.Units = Nothing
            Me.PWaveVelocityTextbox.Value = 0R
            '
            'InsituTensileStrengthTextbox
            '
            resources.ApplyResources(Me.InsituTensileStrengthTextbox, "InsituTensileStrengthTextbox")
            Me.InsituTensileStrengthTextbox.DefaultUnit = "Pa"
            Me.InsituTensileStrengthTextbox.DisplayBaseUnits = True
            Me.InsituTensileStrengthTextbox.IsEditable = True
            DoubleMinMaxComparer15.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer15.MinimumValue = Double.MinValue
            Me.InsituTensileStrengthTextbox.MinMaxCompare = DoubleMinMaxComparer15
            Me.InsituTensileStrengthTextbox.Name = "InsituTensileStrengthTextbox"
            Me.InsituTensileStrengthTextbox.NumericTextBoxWidth = 55
            Me.InsituTensileStrengthTextbox.RoundingProvider = Nothing
            Me.InsituTensileStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.InsituTensileStrengthTextbox.TextboxEnabled = False
            Me.InsituTensileStrengthTextbox.Units = Nothing
            Me.InsituTensileStrengthTextbox.Value = 0R
            '
            'CrackVelocityTextbox
            '
            resources.ApplyResources(Me.CrackVelocityTextbox, "CrackVelocityTextbox")
            Me.CrackVelocityTextbox.DefaultUnit = "Pa"
            Me.CrackVelocityTextbox.DisplayBaseUnits = True
            Me.CrackVelocityTextbox.IsEditable = True
            DoubleMinMaxComparer16.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer16.MinimumValue = Double.MinValue
            Me.CrackVelocityTextbox.MinMaxCompare = DoubleMinMaxComparer16
            Me.CrackVelocityTextbox.Name = "CrackVelocityTextbox"
            Me.CrackVelocityTextbox.NumericTextBoxWidth = 55
            Me.CrackVelocityTextbox.RoundingProvider = Nothing
            Me.CrackVelocityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.CrackVelocityTextbox.TextboxEnabled = False
            Me.CrackVelocityTextbox.Units = Nothing
            Me.CrackVelocityTextbox.Value = 0R
            '
            'FractureIndexTextbox
            '
            resources.ApplyResources(Me.FractureIndexTextbox, "FractureIndexTextbox")
            Me.FractureIndexTextbox.DefaultUnit = "Pa"
            Me.FractureIndexTextbox.DisplayBaseUnits = True
            Me.FractureIndexTextbox.IsEditable = True
            DoubleMinMaxComparer17.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer17.MinimumValue = Double.MinValue
            Me.FractureIndexTextbox.MinMaxCompare = DoubleMinMaxComparer17
            Me.FractureIndexTextbox.Name = "FractureIndexTextbox"
            Me.FractureIndexTextbox.NumericTextBoxWidth = 55
            Me.FractureIndexTextbox.RoundingProvider = Nothing
            Me.FractureIndexTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.FractureIndexTextbox.TextboxEnabled = False
            Me.FractureIndexTextbox.Units = Nothing
            Me.FractureIndexTextbox.Value = 0R
            '
            'DynamicCompressiveStrengthTextbox
            '
            resources.ApplyResources(Me.DynamicCompressiveStrengthTextbox, "DynamicCompressiveStrengthTextbox")
            Me.DynamicCompressiveStrengthTextbox.DefaultUnit = "Pa"
            Me.DynamicCompressiveStrengthTextbox.DisplayBaseUnits = True
            Me.DynamicCompressiveStrengthTextbox.IsEditable = True
            DoubleMinMaxComparer18.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer18.MinimumValue = Double.MinValue
            Me.DynamicCompressiveStrengthTextbox.MinMaxCompare = DoubleMinMaxComparer18
            Me.DynamicCompressiveStrengthTextbox.Name = "DynamicCompressiveStrengthTextbox"
            Me.DynamicCompressiveStrengthTextbox.NumericTextBoxWidth = 55
            Me.DynamicCompressiveStrengthTextbox.RoundingProvider = Nothing
            Me.DynamicCompressiveStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.DynamicCompressiveStrengthTextbox.TextboxEnabled = False
            Me.DynamicCompressiveStrengthTextbox.Units = Nothing
            Me.DynamicCompressiveStrengthTextbox.Value = 0R
            '
            'DynamicTensileStrengthTextbox
            '
            resources.ApplyResources(Me.DynamicTensileStrengthTextbox, "DynamicTensileStrengthTextbox")
            Me.DynamicTensileStrengthTextbox.DefaultUnit = "Pa"
            Me.DynamicTensileStrengthTextbox.DisplayBaseUnits = True
            Me.DynamicTensileStrengthTextbox.IsEditable = True
            DoubleMinMaxComparer19.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer19.MinimumValue = Double.MinValue
            Me.DynamicTensileStrengthTextbox.MinMaxCompare = DoubleMinMaxComparer19
            Me.DynamicTensileStrengthTextbox.Name = "DynamicTensileStrengthTextbox"
            Me.DynamicTensileStrengthTextbox.NumericTextBoxWidth = 55
            Me.DynamicTensileStrengthTextbox.RoundingProvider = Nothing
            Me.DynamicTensileStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.DynamicTensileStrengthTextbox.TextboxEnabled = False
            Me.DynamicTensileStrengthTextbox.Units = Nothing
            Me.DynamicTensileStrengthTextbox.Value = 0R
            '
            'ShearModulusTextbox
            '
            resources.ApplyResources(Me.ShearModulusTextbox, "ShearModulusTextbox")
            Me.ShearModulusTextbox.DefaultUnit = "Pa"
            Me.ShearModulusTextbox.DisplayBaseUnits = True
            Me.ShearModulusTextbox.IsEditable = True
            DoubleMinMaxComparer20.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer20.MinimumValue = Double.MinValue
            Me.ShearModulusTextbox.MinMaxCompare = DoubleMinMaxComparer20
            Me.ShearModulusTextbox.Name = "ShearModulusTextbox"
            Me.ShearModulusTextbox.NumericTextBoxWidth = 55
            Me.ShearModulusTextbox.RoundingProvider = Nothing
            Me.ShearModulusTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.ShearModulusTextbox.TextboxEnabled = False
            Me.ShearModulusTextbox.Units = Nothing
            Me.ShearModulusTextbox.Value = 0R
            '
            'BulkModulusTextbox
            '
            resources.ApplyResources(Me.BulkModulusTextbox, "BulkModulusTextbox")
            Me.BulkModulusTextbox.DefaultUnit = "Pa"
            Me.BulkModulusTextbox.DisplayBaseUnits = True
            Me.BulkModulusTextbox.IsEditable = True
            DoubleMinMaxComparer21.MaximumValue = Double.MaxValue
            DoubleMinMaxComparer21.MinimumValue = Double.MinValue
            Me.BulkModulusTextbox.MinMaxCompare = DoubleMinMaxComparer21
            Me.BulkModulusTextbox.Name = "BulkModulusTextbox"
            Me.BulkModulusTextbox.NumericTextBoxWidth = 55
            Me.BulkModulusTextbox.RoundingProvider = Nothing
            Me.BulkModulusTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.BulkModulusTextbox.TextboxEnabled = False
            Me.BulkModulusTextbox.Units = Nothing
            Me.BulkModulusTextbox.Value = 0R
            '
            'ModulusRockCalculatorForm
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.GroupPanel1)
            Me.Controls.Add(Me.Panel1)
            Me.Controls.Add(Me.GroupPanel2)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Name = "ModulusRockCalculatorForm"
            Me.GroupPanel1.ResumeLayout(False)
            Me.GroupPanel1.PerformLayout()
            Me.Panel1.ResumeLayout(False)
            Me.GroupPanel2.ResumeLayout(False)
            Me.GroupPanel2.PerformLayout()
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents okButton As System.Windows.Forms.Button
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents Cancel_Button As System.Windows.Forms.Button
        Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents StaticCompressiveStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents StaticTensileStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents DensityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents PoissonsRatioTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents YoungsModulusTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
        Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
        Friend WithEvents Label14 As System.Windows.Forms.Label
        Friend WithEvents InsituCompressiveStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label15 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label12 As System.Windows.Forms.Label
        Friend WithEvents Label13 As System.Windows.Forms.Label
        Friend WithEvents Label10 As System.Windows.Forms.Label
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents Label11 As System.Windows.Forms.Label
        Friend WithEvents Label8 As System.Windows.Forms.Label
        Friend WithEvents Label9 As System.Windows.Forms.Label
        Friend WithEvents SWaveVelocityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents PWaveVelocityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents InsituTensileStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents CrackVelocityTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents FractureIndexTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents DynamicCompressiveStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents DynamicTensileStrengthTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents ShearModulusTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents BulkModulusTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents DecayFactorComponentTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label20 As System.Windows.Forms.Label
        Friend WithEvents DecayFactorFractureIndexTextBox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label21 As System.Windows.Forms.Label
        Friend WithEvents PoissonDecayFactorTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label19 As System.Windows.Forms.Label
        Friend WithEvents BreakRateTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label18 As System.Windows.Forms.Label
        Friend WithEvents CompressibilityFactorTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label16 As System.Windows.Forms.Label
        Friend WithEvents StiffnessFactorTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Friend WithEvents Label17 As System.Windows.Forms.Label
    End Class
End Namespace
