<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PropertyViewer
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GridControl1 = New Stroma.Grid.GridControl
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar
        Me.PropertyViewerContextMenu = New DevComponents.DotNetBar.ButtonItem
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.AllowEdit = True
        Me.GridControl1.AllowMultipleSelection = True
        Me.GridControl1.ColumnHeaderClickBehaviour =
            DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
        Me.GridControl1.DataSource = Nothing
        Me.GridControl1.DefaultRowHeight = 0
        Me.GridControl1.DisplayBaseUnits = False
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.VerticalOnly
        Me.GridControl1.GridTitle = Nothing
        Me.GridControl1.HScrollOffset = 0
        Me.GridControl1.InitialActiveRow =
            DevComponents.DotNetBar.SuperGrid.RelativeRow.ActiveRow
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.SelectionGranularity =
            DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.GridControl1.ShowCheckBoxes = False
        Me.GridControl1.ShowColumnHeaders = True
        Me.GridControl1.ShowRowHeaders = False
        Me.GridControl1.Size = New System.Drawing.Size(150, 150)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.VScrollOffset = 0
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {
            Me.PropertyViewerContextMenu})
        Me.ContextMenuBar1.Location = New System.Drawing.Point(52, 50)
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Size = New System.Drawing.Size(75, 25)
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.ContextMenuBar1.TabIndex = 1
        Me.ContextMenuBar1.TabStop = False
        Me.ContextMenuBar1.Text = "ContextMenuBar1"
        '
        'PropertyViewerContextMenu
        '
        Me.PropertyViewerContextMenu.AutoExpandOnClick = True
        Me.PropertyViewerContextMenu.Name = "PropertyViewerContextMenu"
        Me.PropertyViewerContextMenu.Text = "PropertyViewerContextMenu"
        '
        'PropertyViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ContextMenuBar1)
        Me.Controls.Add(Me.GridControl1)
        Me.Name = "PropertyViewer"
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents GridControl1 As Stroma.Grid.GridControl
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents PropertyViewerContextMenu As DevComponents.DotNetBar.ButtonItem

End Class
