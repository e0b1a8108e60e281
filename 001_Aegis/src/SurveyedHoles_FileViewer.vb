''' <summary>
''' A dialog that shows rows in a grid, closes on OK, and, whenever the grid's binding context
''' changes, widens a column so the longest text among cells bound to Name fits.
''' </summary>
Public Class SurveyedHoles_FileViewer

    Private Filepath_Color As Color
    Private Filepath_DashStyle As Drawing2D.DashStyle
    Private Filepath_lineWight As Single

    Private pathName As String
    Private variablesName As String
    Private variablesResultString As String

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Me.Close()
    End Sub

    Private Sub SuperGridControl1_BindingContextChanged(sender As Object, e As EventArgs) Handles SuperGridControl1.BindingContextChanged

        ' This starts at 0, so with no rows the minimum width becomes 0; for cells measuring 80,
        ' 120 and 95 pixels it ends at 120.
        Dim maxColumnSize As Integer

        For Each r As DevComponents.DotNetBar.SuperGrid.GridElement In Me.SuperGridControl1.PrimaryGrid.Rows

            For Each c As DevComponents.DotNetBar.SuperGrid.GridCell In DirectCast(r, DevComponents.DotNetBar.SuperGrid.GridRow).Cells

                If c.GridColumn.DataPropertyName.Equals("Name") Then

                    Dim cellTextSize As Size = System.Windows.Forms.TextRenderer.MeasureText(c.Value.ToString, c.CellStyles.Default.Font)

                    If maxColumnSize < cellTextSize.Width Then
                        maxColumnSize = cellTextSize.Width
                    End If

                End If

            Next

        Next

        ' The column is found by a resource string key, and the measured width only sets a floor
        ' on its width.
        Me.SuperGridControl1.PrimaryGrid.Columns.Item(My.Resources.UI_Strings.str_Full_Path).MinimumWidth = maxColumnSize

    End Sub
End Class
