Public Class SettingsGrid
    ''' <summary>Each grid builds its columns when it is made (its hosts' designers set its units before it is shown).</summary>
    Public Sub New()
        InitializeComponent()
        InitializeControls()
    End Sub

    ''' <summary>
    ''' Removes every binding on the grid. Overrides should call this before adding their own,
    ''' because Windows Forms rejects a second binding to the same property.
    ''' </summary>
    Protected Overridable Sub InitializeDatabindings()
        Me.SuperGridControl1.DataBindings.Clear()
    End Sub
    Protected Overridable Sub InitializeControls()
        Me.btn_removeRow.Enabled = False

        ' turn off row headers
        Me.SuperGridControl1.PrimaryGrid.ShowRowHeaders = False

        ' turn off alternate row style .... that's the color changin with each row
        Me.SuperGridControl1.PrimaryGrid.UseAlternateRowStyle = False

        ' selection options
        Me.SuperGridControl1.PrimaryGrid.SelectionGranularity = CType(2, DevComponents.DotNetBar.SuperGrid.SelectionGranularity)
        Me.SuperGridControl1.PrimaryGrid.InitialSelection = CType(0, DevComponents.DotNetBar.SuperGrid.RelativeSelection)
        Me.SuperGridControl1.PrimaryGrid.InitialActiveRow = CType(0, DevComponents.DotNetBar.SuperGrid.RelativeRow)

        ' Columns are not created from the data source, so a derived class must define every
        ' column itself.
        Me.SuperGridControl1.PrimaryGrid.AutoGenerateColumns = False
        ' Read-only cells are shown in grey text so they stand apart from editable ones.
        Me.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.ReadOnly.TextColor = Color.Gray
        Me.SuperGridControl1.PrimaryGrid.ColumnDragBehavior = CType(0, DevComponents.DotNetBar.SuperGrid.ColumnDragBehavior)
        Me.SuperGridControl1.PrimaryGrid.ActiveRowIndicatorStyle = CType(2, DevComponents.DotNetBar.SuperGrid.ActiveRowIndicatorStyle)
        Me.SuperGridControl1.PrimaryGrid.ColumnHeaderClickBehavior = CType(1, DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior)
        Me.SuperGridControl1.PrimaryGrid.ColumnGroupHeaderClickBehavior = CType(1, DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior)
    End Sub

End Class
