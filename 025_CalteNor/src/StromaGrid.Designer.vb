<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StromaGrid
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
        Me.SuperGridControl1 = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.MainContextMenuBar = New DevComponents.DotNetBar.ContextMenuBar()
        Me.GridContextMenu = New CalteNor.BasicGridContextMenu()
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperGridControl1
        '
        Me.SuperGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperGridControl1.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.SuperGridControl1.LicenseKey = "YOUR-SUPERGRID-LICENSE-KEY"
        Me.SuperGridControl1.Location = New System.Drawing.Point(0, 0)
        Me.SuperGridControl1.Name = "SuperGridControl1"
        Me.SuperGridControl1.Size = New System.Drawing.Size(277, 281)
        Me.SuperGridControl1.TabIndex = 0
        Me.SuperGridControl1.Text = "SuperGridControl1"
        '
        'MainContextMenuBar
        '
        Me.MainContextMenuBar.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.MainContextMenuBar.Font = New System.Drawing.Font("", 9.0!)
        Me.MainContextMenuBar.IsMaximized = False
        Me.MainContextMenuBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.GridContextMenu})
        Me.MainContextMenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MainContextMenuBar.Name = "MainContextMenuBar"
        Me.MainContextMenuBar.Size = New System.Drawing.Size(0, 24)
        Me.MainContextMenuBar.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.MainContextMenuBar.TabIndex = 0
        Me.MainContextMenuBar.TabStop = False
        '
        'StromaGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SuperGridControl1)
        Me.Name = "StromaGrid"
        Me.Size = New System.Drawing.Size(277, 281)
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents SuperGridControl1 As DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Friend WithEvents GridContextMenu As CalteNor.BasicGridContextMenu
    Friend WithEvents MainContextMenuBar As DevComponents.DotNetBar.ContextMenuBar
End Class
