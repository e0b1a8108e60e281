<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckoutResultsStep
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CheckoutResultsStep))
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.progress_analyzer = New calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks()
        Me.progress_designer = New calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks()
        Me.lbl_designer_retry = New DevComponents.DotNetBar.LabelX()
        Me.lbl_analyzer_retry = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_analyzer = New DevComponents.DotNetBar.LabelX()
        Me.lbl_designer = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.progress_analyzer)
        Me.PanelEx2.Controls.Add(Me.progress_designer)
        Me.PanelEx2.Controls.Add(Me.lbl_designer_retry)
        Me.PanelEx2.Controls.Add(Me.lbl_analyzer_retry)
        Me.PanelEx2.Controls.Add(Me.LabelX1)
        Me.PanelEx2.Controls.Add(Me.lbl_analyzer)
        Me.PanelEx2.Controls.Add(Me.lbl_designer)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'progress_analyzer
        '
        resources.ApplyResources(Me.progress_analyzer, "progress_analyzer")
        Me.progress_analyzer.AnimationFunction = WinFormAnimation.KnownAnimationFunctions.Liner
        Me.progress_analyzer.AnimationSpeed = 500
        Me.progress_analyzer.BackColor = System.Drawing.Color.Transparent
        Me.progress_analyzer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.progress_analyzer.ImageSize = calmeZo.UI.Controls.Modules.ImageSize.Px20
        Me.progress_analyzer.InnerColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.progress_analyzer.InnerMargin = 0
        Me.progress_analyzer.InnerWidth = 0
        Me.progress_analyzer.MarqueeAnimationSpeed = 2000
        Me.progress_analyzer.Name = "progress_analyzer"
        Me.progress_analyzer.OuterColor = System.Drawing.Color.Gray
        Me.progress_analyzer.OuterMargin = 0
        Me.progress_analyzer.OuterWidth = 1
        Me.progress_analyzer.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.progress_analyzer.ProgressWidth = 2
        Me.progress_analyzer.SecondaryFont = New System.Drawing.Font("Segoe UI Light", 36.0!)
        Me.progress_analyzer.StartAngle = 270
        Me.progress_analyzer.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
        Me.progress_analyzer.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.progress_analyzer.SubscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_analyzer.SubscriptMargin = New System.Windows.Forms.Padding(10, -35, 0, 0)
        Me.progress_analyzer.SubscriptText = ""
        Me.progress_analyzer.SuperscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_analyzer.SuperscriptMargin = New System.Windows.Forms.Padding(10, 35, 0, 0)
        Me.progress_analyzer.SuperscriptText = ""
        Me.progress_analyzer.TextMargin = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.progress_analyzer.Value = 68
        '
        'progress_designer
        '
        resources.ApplyResources(Me.progress_designer, "progress_designer")
        Me.progress_designer.AnimationFunction = WinFormAnimation.KnownAnimationFunctions.Liner
        Me.progress_designer.AnimationSpeed = 500
        Me.progress_designer.BackColor = System.Drawing.Color.Transparent
        Me.progress_designer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.progress_designer.ImageSize = calmeZo.UI.Controls.Modules.ImageSize.Px20
        Me.progress_designer.InnerColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.progress_designer.InnerMargin = 0
        Me.progress_designer.InnerWidth = 0
        Me.progress_designer.MarqueeAnimationSpeed = 2000
        Me.progress_designer.Name = "progress_designer"
        Me.progress_designer.OuterColor = System.Drawing.Color.Gray
        Me.progress_designer.OuterMargin = 0
        Me.progress_designer.OuterWidth = 1
        Me.progress_designer.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.progress_designer.ProgressWidth = 2
        Me.progress_designer.SecondaryFont = New System.Drawing.Font("Segoe UI Light", 36.0!)
        Me.progress_designer.StartAngle = 270
        Me.progress_designer.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
        Me.progress_designer.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.progress_designer.SubscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_designer.SubscriptMargin = New System.Windows.Forms.Padding(10, -35, 0, 0)
        Me.progress_designer.SubscriptText = ""
        Me.progress_designer.SuperscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_designer.SuperscriptMargin = New System.Windows.Forms.Padding(10, 35, 0, 0)
        Me.progress_designer.SuperscriptText = ""
        Me.progress_designer.TextMargin = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.progress_designer.Value = 68
        '
        'lbl_designer_retry
        '
        resources.ApplyResources(Me.lbl_designer_retry, "lbl_designer_retry")
        Me.lbl_designer_retry.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_designer_retry.Name = "lbl_designer_retry"
        '
        'lbl_analyzer_retry
        '
        resources.ApplyResources(Me.lbl_analyzer_retry, "lbl_analyzer_retry")
        Me.lbl_analyzer_retry.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_analyzer_retry.Name = "lbl_analyzer_retry"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'lbl_analyzer
        '
        resources.ApplyResources(Me.lbl_analyzer, "lbl_analyzer")
        Me.lbl_analyzer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_analyzer.Name = "lbl_analyzer"
        '
        'lbl_designer
        '
        resources.ApplyResources(Me.lbl_designer, "lbl_designer")
        Me.lbl_designer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_designer.Name = "lbl_designer"
        '
        'CheckoutResultsStep
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelEx2)
        Me.Name = "CheckoutResultsStep"
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_designer_retry As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_analyzer_retry As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_analyzer As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_designer As DevComponents.DotNetBar.LabelX
    Friend WithEvents progress_analyzer As calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks
    Friend WithEvents progress_designer As calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks

End Class
