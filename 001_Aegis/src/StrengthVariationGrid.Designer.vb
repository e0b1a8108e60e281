<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StrengthVariationGrid

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StrengthVariationGrid))
        Dim padding3 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim background4 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Dim padding5 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim background6 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Dim padding7 As DevComponents.DotNetBar.SuperGrid.Style.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding()
        Dim background8 As DevComponents.DotNetBar.SuperGrid.Style.Background = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Me.SuspendLayout()
        '
        'SuperGridControl1
        '
        Me.SuperGridControl1.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImage = CType(resources.GetObject("SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImage"), System.Drawing.Image)
        padding3.Bottom = 2
        padding3.Left = 2
        padding3.Right = 2
        padding3.Top = 2
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = padding3
        background4.Color1 = System.Drawing.Color.White
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Background = background4
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Image = CType(resources.GetObject("SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Image"), System.Drawing.Image)
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft
        padding5.Left = 15
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImagePadding = padding5
        background6.Color1 = System.Drawing.Color.White
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Background = background6
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Image = CType(resources.GetObject("SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Image"), System.Drawing.Image)
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.ImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft
        padding7.Left = 15
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.ImagePadding = padding7
        background8.Color1 = System.Drawing.Color.Azure
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.MouseOver.Background = background8
        Me.SuperGridControl1.PrimaryGrid.EnsureVisibleAfterGrouping = True
        Me.SuperGridControl1.PrimaryGrid.Footer.RowHeight = 50
        Me.SuperGridControl1.PrimaryGrid.Footer.Visible = False
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.AllowUserSort = False
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.CornerRadius = 0
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.FilterImageVisibility = DevComponents.DotNetBar.SuperGrid.ImageVisibility.Never
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.GroupBoxLayout = DevComponents.DotNetBar.SuperGrid.GroupBoxLayout.Flat
        Me.SuperGridControl1.PrimaryGrid.GroupByRow.RowHeaderVisibility = DevComponents.DotNetBar.SuperGrid.RowHeaderVisibility.PanelControlled
        Me.SuperGridControl1.PrimaryGrid.GroupSortElement = DevComponents.DotNetBar.SuperGrid.GroupSortElement.ColumnControl
        Me.SuperGridControl1.PrimaryGrid.Header.Visible = False
        Me.SuperGridControl1.PrimaryGrid.RowHeaderWidth = 0
        Me.SuperGridControl1.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        '
        'StrengthVariationGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "StrengthVariationGrid"
        Me.ResumeLayout(False)

    End Sub

End Class
