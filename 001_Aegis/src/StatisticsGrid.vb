' Binds statistical items to a SuperGrid panel and, in a private helper, bolds the first row and
' sets read-only cell backgrounds.
Imports DevComponents.DotNetBar.SuperGrid

Partial Public Class StatisticsGrid
    Inherits UnitSelectorColumnGrid

    Private _data_source As System.ComponentModel.BindingList(Of StatisticalItem)

    Private Sub _set_label_heights(sv As GridPanel)
        ' Bolding needs a font and a GridRow at index 0.
        If Me.Font IsNot Nothing AndAlso sv IsNot Nothing AndAlso sv.Rows.Count > 0 AndAlso TypeOf sv.Rows(0) Is GridRow Then
            Dim first_row = CType(sv.Rows(0), GridRow)

            first_row.CellStyles.Default.Font = New Font(Me.Font, FontStyle.Bold)
        End If

        If sv Is Nothing Then Return

        For Each row As GridRow In sv.Rows
            For Each cell As GridCell In row.Cells
                If cell.IsReadOnly Then
                    ' The background color depends on the row's FullIndex.
                    cell.CellStyles.Default.Background = New Style.Background(CalteNor.StromaGrid.GetRowReadOnlyColor(row.FullIndex, True))

                End If
            Next
        Next
    End Sub

    Public Sub UpdateGrid(stats As List(Of StatisticalItem))
        ' Each call builds a new list, replacing the previously bound source.
        _data_source = New System.ComponentModel.BindingList(Of StatisticalItem)(stats)
        PrimaryGrid.DataSource = _data_source

    End Sub
End Class
