<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NameAndIDGrid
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
        Dim labelItem1 As DevComponents.DotNetBar.SuperGrid.Style.Background = Nothing

        labelItem1 = New DevComponents.DotNetBar.SuperGrid.Style.Background()
        Me.GridControl = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.SuspendLayout()
        ' 
        ' GridControl
        ' 
        Me.GridControl.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.GridControl.FilterExprColors.SysFunction = Global.System.Drawing.Color.DarkRed
        Me.GridControl.HScrollBarVisible = False
        Me.GridControl.LicenseKey = "YOUR-LICENSE-KEY"
        Me.GridControl.Location = New Global.System.Drawing.Point(0, 0)
        Me.GridControl.Name = "GridControl"
        Me.GridControl.PrimaryGrid.ColumnHeader.Visible = False
        labelItem1.Color1 = Global.System.Drawing.Color.White
        labelItem1.Color2 = Global.System.Drawing.Color.White
        Me.GridControl.PrimaryGrid.DefaultVisualStyles.CellStyles.MouseOver.Background = labelItem1
        Me.GridControl.PrimaryGrid.GridLines = CType(2, Global.DevComponents.DotNetBar.SuperGrid.GridLines)
        Me.GridControl.PrimaryGrid.MultiSelect = False
        Me.GridControl.PrimaryGrid.ShowColumnHeader = False
        Me.GridControl.PrimaryGrid.ShowRowHeaders = False
        Me.GridControl.PrimaryGrid.UseAlternateColumnStyle = True
        Me.GridControl.Size = New Global.System.Drawing.Size(172, 20)
        Me.GridControl.TabIndex = 0
        Me.GridControl.TabSelection = CType(2, Global.DevComponents.DotNetBar.SuperGrid.TabSelection)
        Me.GridControl.VScrollBarVisible = False
        ' 
        ' NameAndIDGrid
        ' 
        Me.AutoScaleDimensions = New Global.System.Drawing.SizeF(6.0F, 13.0F)
        Me.AutoScaleMode = Global.System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControl)
        Me.MaximumSize = New Global.System.Drawing.Size(1000, 20)
        Me.Name = "NameAndIDGrid"
        Me.Size = New Global.System.Drawing.Size(172, 20)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridControl As DevComponents.DotNetBar.SuperGrid.SuperGridControl

End Class
