<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RockStrengthValueSlider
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
        Dim fill1 As DevComponents.Instrumentation.GradientFillColor = New DevComponents.Instrumentation.GradientFillColor()
        Dim fill2 As DevComponents.Instrumentation.GradientFillColor = New DevComponents.Instrumentation.GradientFillColor()
        Dim gaugeLinearScale1 As DevComponents.Instrumentation.GaugeLinearScale = New DevComponents.Instrumentation.GaugeLinearScale()
        Dim gaugeCustomLabel1 As DevComponents.Instrumentation.GaugeCustomLabel = New DevComponents.Instrumentation.GaugeCustomLabel()
        Dim gaugeCustomLabel2 As DevComponents.Instrumentation.GaugeCustomLabel = New DevComponents.Instrumentation.GaugeCustomLabel()
        Dim gaugeCustomLabel3 As DevComponents.Instrumentation.GaugeCustomLabel = New DevComponents.Instrumentation.GaugeCustomLabel()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RockStrengthValueSlider))
        Dim fill3 As DevComponents.Instrumentation.GradientFillColor = New DevComponents.Instrumentation.GradientFillColor()
        Dim fill4 As DevComponents.Instrumentation.GradientFillColor = New DevComponents.Instrumentation.GradientFillColor()
        Dim gaugePointer1 As DevComponents.Instrumentation.GaugePointer = New DevComponents.Instrumentation.GaugePointer()
        Dim gaugeSection1 As DevComponents.Instrumentation.GaugeSection = New DevComponents.Instrumentation.GaugeSection()
        Me.GaugeControl1 = New DevComponents.Instrumentation.GaugeControl()
        CType(Me.GaugeControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GaugeControl1
        '
        Me.GaugeControl1.Dock = System.Windows.Forms.DockStyle.Fill
        fill1.BorderColor = System.Drawing.Color.Transparent
        fill1.Color1 = System.Drawing.Color.Transparent
        fill1.Color2 = System.Drawing.Color.Transparent
        Me.GaugeControl1.Frame.BackColor = fill1
        Me.GaugeControl1.Frame.ClipOuterFrame = True
        fill2.BorderColor = System.Drawing.Color.Transparent
        fill2.BorderWidth = 1
        fill2.Color1 = System.Drawing.Color.Transparent
        fill2.Color2 = System.Drawing.Color.Transparent
        Me.GaugeControl1.Frame.FrameColor = fill2
        Me.GaugeControl1.Frame.FrameSigmaFocus = 0.5!
        Me.GaugeControl1.Frame.FrameSigmaScale = 0.5!
        Me.GaugeControl1.LicenseKey = "✌#IKZ￴ᙦ▧﹦⬹ⰳ㈽䴺搏戱⺯ᄟ㔯뼥邧䃟滿つ꼪＆펷晩⹼㴯橮摀떚ﶯᆪ㎼⁑셊︩᱁भ䵏魌〼숭힎혐튯㽣嶐냴씤嵳ᵁ操ᗡ"
        '
        'gaugeLinearScale1
        '
        gaugeLinearScale1.BorderColor = System.Drawing.Color.DimGray
        gaugeLinearScale1.BorderWidth = 1
        gaugeCustomLabel1.Layout.AutoSize = False
        gaugeCustomLabel1.Layout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gaugeCustomLabel1.Layout.Placement = DevComponents.Instrumentation.DisplayPlacement.Far
        gaugeCustomLabel1.Name = ""
        gaugeCustomLabel1.Text = My.Resources.UI_Strings.str_Lo
        gaugeCustomLabel1.Value = 0.0R
        gaugeCustomLabel2.Layout.AutoSize = False
        gaugeCustomLabel2.Layout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gaugeCustomLabel2.Layout.Placement = DevComponents.Instrumentation.DisplayPlacement.Far
        gaugeCustomLabel2.Layout.RotateLabel = False
        gaugeCustomLabel2.Name = ""
        gaugeCustomLabel2.Text = My.Resources.UI_Strings.str_Avg
        gaugeCustomLabel2.TickMark.Layout.Length = 0.1!
        gaugeCustomLabel2.TickMark.Layout.Width = 0.05!
        gaugeCustomLabel2.Value = 0.5R
        gaugeCustomLabel3.Layout.AutoSize = False
        gaugeCustomLabel3.Layout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gaugeCustomLabel3.Layout.Placement = DevComponents.Instrumentation.DisplayPlacement.Far
        gaugeCustomLabel3.Name = ""
        gaugeCustomLabel3.Text = My.Resources.UI_Strings.str_Hi
        gaugeCustomLabel3.Value = 1.0R
        gaugeLinearScale1.CustomLabels.AddRange(New DevComponents.Instrumentation.GaugeCustomLabel() {gaugeCustomLabel1, gaugeCustomLabel2, gaugeCustomLabel3})
        gaugeLinearScale1.Labels.Interval = 0.2R
        gaugeLinearScale1.Labels.IntervalOffset = 0.0R
        gaugeLinearScale1.Labels.Visible = False
        gaugeLinearScale1.Location = CType(resources.GetObject("gaugeLinearScale1.Location"), System.Drawing.PointF)
        gaugeLinearScale1.MajorTickMarks.Interval = 0.1R
        fill3.BorderColor = System.Drawing.Color.DimGray
        fill3.Color1 = System.Drawing.Color.DarkGray
        fill3.Color2 = System.Drawing.Color.White
        gaugeLinearScale1.MajorTickMarks.Layout.FillColor = fill3
        gaugeLinearScale1.MajorTickMarks.Layout.Length = 0.05!
        gaugeLinearScale1.MajorTickMarks.Visible = False
        gaugeLinearScale1.MaxPin.Name = "Gauge10"
        gaugeLinearScale1.MaxPin.Visible = False
        gaugeLinearScale1.MaxValue = 1.0R
        gaugeLinearScale1.MinorTickMarks.Interval = 0.125R
        fill4.BorderColor = System.Drawing.Color.Black
        fill4.Color1 = System.Drawing.Color.Black
        fill4.Color2 = System.Drawing.Color.Black
        gaugeLinearScale1.MinorTickMarks.Layout.FillColor = fill4
        gaugeLinearScale1.MinorTickMarks.Layout.Length = 0.12!
        gaugeLinearScale1.MinorTickMarks.Layout.Width = 0.03!
        gaugeLinearScale1.MinPin.Name = ""
        gaugeLinearScale1.MinPin.Visible = False
        gaugeLinearScale1.Name = "gaugeLinearScale1"
        gaugePointer1.AllowUserChange = True
        gaugePointer1.BarStyle = DevComponents.Instrumentation.BarPointerStyle.VerticalThermo
        gaugePointer1.BulbSize = 0.1!
        gaugePointer1.CapFillColor.BorderColor = System.Drawing.Color.DimGray
        gaugePointer1.CapFillColor.BorderWidth = 1
        gaugePointer1.CapFillColor.Color1 = System.Drawing.Color.WhiteSmoke
        gaugePointer1.CapFillColor.Color2 = System.Drawing.Color.DimGray
        gaugePointer1.FillColor.BorderColor = System.Drawing.Color.DimGray
        gaugePointer1.FillColor.Color1 = System.Drawing.Color.Black
        gaugePointer1.Name = "gaugePointer1"
        gaugePointer1.NeedleStyle = DevComponents.Instrumentation.NeedlePointerStyle.TriangleWithCap
        gaugePointer1.RotateCap = True
        gaugePointer1.SnapInterval = 0.125R
        gaugePointer1.ThermoBackColor.BorderColor = System.Drawing.Color.Black
        gaugePointer1.ThermoBackColor.BorderWidth = 1
        gaugePointer1.ThermoBackColor.Color1 = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        gaugePointer1.Value = 0.5R
        gaugeLinearScale1.Pointers.AddRange(New DevComponents.Instrumentation.GaugePointer() {gaugePointer1})
        gaugeSection1.FillColor.Color1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(178, Byte), Integer))
        gaugeSection1.FillColor.Color2 = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(26, Byte), Integer), CType(CType(28, Byte), Integer))
        gaugeSection1.MajorTickMarkFillColor.Color1 = System.Drawing.Color.White
        gaugeSection1.Name = "Gauge15"
        gaugeLinearScale1.Sections.AddRange(New DevComponents.Instrumentation.GaugeSection() {gaugeSection1})
        gaugeLinearScale1.Size = New System.Drawing.SizeF(0.85!, 3.0!)
        Me.GaugeControl1.LinearScales.AddRange(New DevComponents.Instrumentation.GaugeLinearScale() {gaugeLinearScale1})
        Me.GaugeControl1.Location = New System.Drawing.Point(0, 0)
        Me.GaugeControl1.Name = "GaugeControl1"
        Me.GaugeControl1.Size = New System.Drawing.Size(172, 38)
        Me.GaugeControl1.TabIndex = 15
        '
        'RockStrengthValueSlider
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GaugeControl1)
        Me.Name = "RockStrengthValueSlider"
        Me.Size = New System.Drawing.Size(172, 38)
        CType(Me.GaugeControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GaugeControl1 As DevComponents.Instrumentation.GaugeControl
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX

End Class
