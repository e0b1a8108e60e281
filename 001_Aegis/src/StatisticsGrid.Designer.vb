<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StatisticsGrid
    Inherits UnitSelectorColumnGrid

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatisticsGrid))
        Dim padding1 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim background1 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Dim padding2 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim background2 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Dim padding3 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim background3 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Me.SuspendLayout()
        '
        'SuperGridControl1
        '
        Me.SuperGridControl1.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImage = CType(resources.GetObject("resource.FilterImage"), System.Drawing.Image)
        Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleRight
        Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImageVisibility = DevComponents.DotNetBar.SuperGrid.ImageVisibility.Auto
        padding1.Bottom = 2
        padding1.Left = 2
        padding1.Right = 2
        padding1.Top = 2
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = padding1
        background1.Color1 = System.Drawing.Color.White
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Background = background1
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft
        padding2.Left = 15
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImagePadding = padding2
        background2.Color1 = System.Drawing.Color.White
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Background = background2
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.ImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft
        padding3.Left = 15
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.ImagePadding = padding3
        background3.Color1 = System.Drawing.Color.Azure
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.MouseOver.Background = background3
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
        Me.SuperGridControl1.PrimaryGrid.GroupSortElement = DevComponents.DotNetBar.SuperGrid.GroupSortElement.Header
        Me.SuperGridControl1.PrimaryGrid.Header.Visible = False
        Me.SuperGridControl1.PrimaryGrid.RowHeaderWidth = 0
        Me.SuperGridControl1.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.SuperGridControl1.Size = New System.Drawing.Size(384, 288)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "_table_grid"
        Me.ResumeLayout(False)

    End Sub
End Class
