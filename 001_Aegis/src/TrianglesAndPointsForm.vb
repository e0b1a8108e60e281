' Builds a fixed-width text table of the mesh's id and points and shows it in TextBox1 when the
' form loads. The OK button closes the form.
Imports System.Text
Imports UUBase.Common.Math.Geometry

Public Class TrianglesAndPointsForm

    Private _mesh As AegisMesh

    ''' <summary>The points of the mesh, one line each.</summary>
    Public Sub New(globalSettings As GlobalSettings, mesh As AegisMesh)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The Load handler reads this field, so it must be set before the form is shown.
        _mesh = mesh
    End Sub
    Private Sub TrianglesAndPointsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Row numbers start at 0 and follow the order in which the points are enumerated.
        Dim index As Integer = 0
        Dim sb As StringBuilder = New StringBuilder
        sb.AppendFormat("Mesh_id = {0}", _mesh.Id).AppendLine

        sb.AppendFormat("{0}{1}{2}{3}{4}",
                         "index".PadRight(10), "x".PadRight(30), "y".PadRight(30), "z".PadRight(30), "ccw").AppendLine

        For Each p As Point3 In _mesh.points
            ' PadRight widens but never cuts text, so a value longer than its column pushes the
            ' following columns right.
            sb.AppendFormat("{0}{1}{2}{3}{4}", index.ToString.PadRight(10), p.x.ToString.PadRight(30), p.y.ToString.PadRight(30), p.z.ToString.PadRight(30), "ccw").AppendLine
            index += 1
        Next

        TextBox1.Text = sb.ToString
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        Me.Close()
    End Sub
End Class
