<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecentlyOpenedWorkbookGrid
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
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.SuperGridControl1 = New CalteNor.StromaGrid()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray)
        Me.SuperTooltip1.LicenseKey = "FDC22B4C-FFCB-48CE-8C8C-BA27DBFAB1C1"
        '
        'SuperGridControl1
        '
        Me.SuperGridControl1.DisplayBaseUnits = False
        Me.SuperGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperGridControl1.Location = New System.Drawing.Point(0, 0)
        Me.SuperGridControl1.MainTitle = ""
        Me.SuperGridControl1.MaxNumberOfGroups = 4
        Me.SuperGridControl1.Name = "SuperGridControl1"
        Me.SuperGridControl1.PreventNonNumericPaste = False
        Me.SuperGridControl1.RetainEmptyEntries = False
        Me.SuperGridControl1.Size = New System.Drawing.Size(740, 447)
        Me.SuperGridControl1.TabIndex = 1
        '
        'RecentlyOpenedWorkbookGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SuperGridControl1)
        Me.Name = "RecentlyOpenedWorkbookGrid"
        Me.Size = New System.Drawing.Size(740, 447)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents SuperGridControl1 As CalteNor.StromaGrid

End Class
