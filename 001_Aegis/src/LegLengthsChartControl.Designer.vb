<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LegLengthsChartControl
    Inherits UnitSelectorColumnGrid

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LegLengthsChartControl))
        Dim Padding1 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim Background1 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Dim Padding2 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim Background2 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Dim Padding3 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim Background3 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Me.SuspendLayout()
        '
        'SuperGridControl1
        '
        Me.SuperGridControl1.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImage = CType(resources.GetObject("SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImage"), System.Drawing.Image)
        Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
        Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImageVisibility = DevComponents.DotNetBar.SuperGrid.ImageVisibility.Always
        Padding1.Bottom = 2
        Padding1.Left = 2
        Padding1.Right = 2
        Padding1.Top = 2
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = Padding1
        Background1.Color1 = System.Drawing.Color.White
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Background = Background1
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Image = CType(resources.GetObject("SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Image"), System.Drawing.Image)
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.TopRight
        Padding2.Left = 15
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImagePadding = Padding2
        Background2.Color1 = System.Drawing.Color.White
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Background = Background2
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Image = CType(resources.GetObject("SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Image"), System.Drawing.Image)
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.ImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.TopRight
        Padding3.Left = 15
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.ImagePadding = Padding3
        Background3.Color1 = System.Drawing.Color.Azure
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.MouseOver.Background = Background3
        Me.SuperGridControl1.PrimaryGrid.EnsureVisibleAfterGrouping = True
        Me.SuperGridControl1.PrimaryGrid.Filter.RowHeight = 1
        Me.SuperGridControl1.PrimaryGrid.FilterLevel = DevComponents.DotNetBar.SuperGrid.FilterLevel.None
        Me.SuperGridControl1.PrimaryGrid.FilterMatchType = DevComponents.DotNetBar.SuperGrid.FilterMatchType.RegularExpressions
        Me.SuperGridControl1.PrimaryGrid.Footer.RowHeight = 50
        Me.SuperGridControl1.PrimaryGrid.Footer.Visible = False
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.AllowUserSort = False
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.CornerRadius = 0
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.FilterImageVisibility = DevComponents.DotNetBar.SuperGrid.ImageVisibility.Never
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.GroupBoxLayout = DevComponents.DotNetBar.SuperGrid.GroupBoxLayout.Flat
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.RowHeaderVisibility = DevComponents.DotNetBar.SuperGrid.RowHeaderVisibility.PanelControlled
        Me.SuperGridControl1.PrimaryGrid.GroupSortElement = DevComponents.DotNetBar.SuperGrid.GroupSortElement.Label
        Me.SuperGridControl1.PrimaryGrid.Header.Visible = False
        Me.SuperGridControl1.PrimaryGrid.RowHeaderWidth = 0
        Me.SuperGridControl1.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.SuperGridControl1.PrimaryGrid.AutoGenerateColumns = False
        resources.ApplyResources(Me.SuperGridControl1, "SuperGridControl1")
        '
        'LegLengthsChartControl
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "LegLengthsChartControl"
        Me.ResumeLayout(False)

    End Sub

End Class
