Namespace Lansaren.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportResultsControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportResultsControl))
        Me.ResultsGrid = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.DriveLink = New System.Windows.Forms.LinkLabel()
        Me.UploadProgressLabel = New DevComponents.DotNetBar.LabelX()
        Me.UploadCircleProgressBar = New calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks()
        Me.SuspendLayout()
        '
        'ResultsGrid
        '
        resources.ApplyResources(Me.ResultsGrid, "ResultsGrid")
        Me.ResultsGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.ResultsGrid.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAPF6D74F17C"
        Me.ResultsGrid.Name = "ResultsGrid"
        Me.ResultsGrid.PrimaryGrid.ActiveRowIndicatorStyle = DevComponents.DotNetBar.SuperGrid.ActiveRowIndicatorStyle.None
        Me.ResultsGrid.PrimaryGrid.AllowEdit = False
        Me.ResultsGrid.PrimaryGrid.AllowSelection = False
        Me.ResultsGrid.PrimaryGrid.Caption.Text = resources.GetString("ResultsGrid.PrimaryGrid.Caption.Text")
        Me.ResultsGrid.PrimaryGrid.ColumnHeader.Visible = False
        Me.ResultsGrid.PrimaryGrid.Footer.Text = resources.GetString("ResultsGrid.PrimaryGrid.Footer.Text")
        Me.ResultsGrid.PrimaryGrid.GroupByRow.Text = resources.GetString("ResultsGrid.PrimaryGrid.GroupByRow.Text")
        Me.ResultsGrid.PrimaryGrid.Header.Text = resources.GetString("ResultsGrid.PrimaryGrid.Header.Text")
        Me.ResultsGrid.PrimaryGrid.MultiSelect = False
        Me.ResultsGrid.PrimaryGrid.NoRowsText = resources.GetString("ResultsGrid.PrimaryGrid.NoRowsText")
        Me.ResultsGrid.PrimaryGrid.NullString = resources.GetString("ResultsGrid.PrimaryGrid.NullString")
        Me.ResultsGrid.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.ResultsGrid.PrimaryGrid.SortLevel = DevComponents.DotNetBar.SuperGrid.SortLevel.None
        Me.ResultsGrid.PrimaryGrid.ShowColumnHeader = False
        Me.ResultsGrid.PrimaryGrid.ShowRowHeaders = False
        Me.ResultsGrid.PrimaryGrid.Title.Text = resources.GetString("ResultsGrid.PrimaryGrid.Title.Text")
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'DriveLink
        '
        resources.ApplyResources(Me.DriveLink, "DriveLink")
        Me.DriveLink.Name = "DriveLink"
        Me.DriveLink.TabStop = True
        '
        'UploadProgressLabel
        '
        resources.ApplyResources(Me.UploadProgressLabel, "UploadProgressLabel")
        Me.UploadProgressLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UploadProgressLabel.Name = "UploadProgressLabel"
        '
        'UploadCircleProgressBar
        '
        resources.ApplyResources(Me.UploadCircleProgressBar, "UploadCircleProgressBar")
        Me.UploadCircleProgressBar.AnimationFunction = WinFormAnimation.KnownAnimationFunctions.Liner
        Me.UploadCircleProgressBar.AnimationSpeed = 500
        Me.UploadCircleProgressBar.BackColor = System.Drawing.Color.Transparent
        Me.UploadCircleProgressBar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UploadCircleProgressBar.ImageSize = calmeZo.UI.Controls.Modules.ImageSize.Px20
        Me.UploadCircleProgressBar.InnerColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.UploadCircleProgressBar.InnerMargin = 0
        Me.UploadCircleProgressBar.InnerWidth = 0
        Me.UploadCircleProgressBar.MarqueeAnimationSpeed = 2000
        Me.UploadCircleProgressBar.Name = "UploadCircleProgressBar"
        Me.UploadCircleProgressBar.OuterColor = System.Drawing.Color.Gray
        Me.UploadCircleProgressBar.OuterMargin = 0
        Me.UploadCircleProgressBar.OuterWidth = 1
        Me.UploadCircleProgressBar.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.UploadCircleProgressBar.ProgressWidth = 2
        Me.UploadCircleProgressBar.SecondaryFont = New System.Drawing.Font("Segoe UI", 36.0!)
        Me.UploadCircleProgressBar.StartAngle = 270
        Me.UploadCircleProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
        Me.UploadCircleProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.UploadCircleProgressBar.SubscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.UploadCircleProgressBar.SubscriptMargin = New System.Windows.Forms.Padding(10, -35, 0, 0)
        Me.UploadCircleProgressBar.SubscriptText = ""
        Me.UploadCircleProgressBar.SuperscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.UploadCircleProgressBar.SuperscriptMargin = New System.Windows.Forms.Padding(10, 35, 0, 0)
        Me.UploadCircleProgressBar.SuperscriptText = ""
        Me.UploadCircleProgressBar.TextMargin = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.UploadCircleProgressBar.Value = 68
        '
        'ExportResultsControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UploadCircleProgressBar)
        Me.Controls.Add(Me.DriveLink)
        Me.Controls.Add(Me.UploadProgressLabel)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.ResultsGrid)
        Me.Name = "ExportResultsControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ResultsGrid As DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DriveLink As LinkLabel
    Friend WithEvents UploadProgressLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents UploadCircleProgressBar As calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks
End Class
End Namespace
