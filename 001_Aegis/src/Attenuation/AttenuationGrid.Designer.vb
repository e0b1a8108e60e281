Namespace Attenuation
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class AttenuationGrid
        Inherits UnitSelectorColumnGrid

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            MyClass.New()

            'Required for Windows.Forms Class Composition Designer support
            If (container IsNot Nothing) Then
                container.Add(Me)
            End If

        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()

            'This call is required by the Component Designer.
            InitializeComponent()
            ' The mode setters show and hide the columns that this builds.
            InitializeColumns()

        End Sub

        'Control overrides dispose to clean up the component list.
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
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AttenuationGrid))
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
            Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImage = CType(resources.GetObject(""), System.Drawing.Image)
            Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleRight
            Me.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImageVisibility = DevComponents.DotNetBar.SuperGrid.ImageVisibility.Always
            Padding1.Bottom = 2
            Padding1.Left = 2
            Padding1.Right = 2
            Padding1.Top = 2
            Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = Padding1
            Background1.Color1 = System.Drawing.Color.White
            Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Background = Background1
            Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Image = CType(resources.GetObject(""), System.Drawing.Image)
            Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft
            Padding2.Left = 15
            Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImagePadding = Padding2
            Background2.Color1 = System.Drawing.Color.White
            Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Background = Background2
            Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Image = CType(resources.GetObject(""), System.Drawing.Image)
            Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.ImageAlignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft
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
            Me.SuperGridControl1.PrimaryGrid.GroupSortElement = CType(2, DevComponents.DotNetBar.SuperGrid.GroupSortElement)
            Me.SuperGridControl1.PrimaryGrid.Header.Visible = False
            Me.SuperGridControl1.PrimaryGrid.RowHeaderWidth = 0
            Me.SuperGridControl1.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
            Me.SuperGridControl1.Size = New System.Drawing.Size(384, 288)
            '
            'AttenuationGrid
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.Name = ""
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
