''' <summary>The constructor of the ring-import error list (needs the form's designer piece).</summary>
Partial Public Class ImportRingsErrorForm

    ''' <summary>Lists the rows of the ring file that could not be read (line number, message).</summary>
    Public Sub New(errors As List(Of Tuple(Of Integer, String)))
        InitializeComponent()
        Dim rows As New List(Of ht)
        If errors IsNot Nothing Then rows.AddRange(errors.Select(Function(er) New ht(er.Item1, er.Item2)))
        grid_exceptions.PrimaryGrid.DataSource = rows
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Close()
    End Sub

End Class
