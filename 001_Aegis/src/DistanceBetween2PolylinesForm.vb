Imports UU_CAD
Imports UUBase.Common.Math.Geometry
Public Class DistanceBetween2PolylinesForm

    ''' <summary>The shortest distance between two of the project's lines, each picked in one list.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        Init_Polys()
        Init_Polys2()
    End Sub

    Private Sub Init_Polys()
        If (Me.ComboBoxEx1.Items.Count > 0) Then
            Me.ComboBoxEx1.Items.Clear()
        End If
        ' Overrides the designer's "Text" so items show their Name.
        Me.ComboBoxEx1.DisplayMember = "Name"
        ' The path picked in the second list is left out, compared by reference, so one line
        ' cannot be picked in both lists.
        For Each path As CADLinearPath In _global.ActiveProject.CADPaths
            If (Not Me.ComboBoxEx2.SelectedItem Is path) Then
                Me.ComboBoxEx1.Items.Add(path)
            End If
        Next
    End Sub
    Private Sub Init_Polys2()
        If (Me.ComboBoxEx2.Items.Count > 0) Then
            Me.ComboBoxEx2.Items.Clear()
        End If
        Me.ComboBoxEx2.DisplayMember = "Name"
        For Each path As CADLinearPath In _global.ActiveProject.CADPaths
            If (Not Me.ComboBoxEx1.SelectedItem Is path) Then
                Me.ComboBoxEx2.Items.Add(path)
            End If
        Next
    End Sub

    Private Sub ComboBoxEx2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx2.SelectedValueChanged
        If (Not Me.ComboBoxEx1.SelectedItem Is Nothing) Then
            ' Items are added as CADLinearPath; one that is not also an AegisPath shows the
            ' not-available text.
            Dim cur As AegisPath = TryCast(Me.ComboBoxEx1.SelectedItem, AegisPath)
            Dim oth As AegisPath = TryCast(Me.ComboBoxEx2.SelectedItem, AegisPath)
            If (cur Is Nothing OrElse oth Is Nothing) Then
                Me.LabelX1.Text = My.Resources.UI_Strings.str_Shortest_distance_polylines_not
                Exit Sub
            End If

            Dim polyline As New UUBase.Common.Math.Geometry.Polyline(cur.points.ToList)
            Dim other As New UUBase.Common.Math.Geometry.Polyline(oth.points.ToList)
            ' Only the first list's vertices are measured against the second line, and the
            ' smallest of those distances is shown. Min throws on an empty sequence, so cur must
            ' hold at least one point.
            Dim shortestDistance As Double = polyline.Points.Min(Function(s) other.CalculateDistance(s))

            Me.LabelX1.Text = String.Format(My.Resources.UI_Strings.str_Shortest_distance, shortestDistance)
        Else
            Me.LabelX1.Text = My.Resources.UI_Strings.str_Shortest_distance_polylines_not
        End If
    End Sub
    Private Sub ComboBoxEx1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEx1.SelectedValueChanged
        If (Not Me.ComboBoxEx2.SelectedItem Is Nothing) Then
            Dim cur As AegisPath = TryCast(Me.ComboBoxEx1.SelectedItem, AegisPath)
            Dim oth As AegisPath = TryCast(Me.ComboBoxEx2.SelectedItem, AegisPath)
            If (cur Is Nothing OrElse oth Is Nothing) Then
                Me.LabelX1.Text = My.Resources.UI_Strings.str_Shortest_distance_polylines_not
                Exit Sub
            End If

            Dim polyline As New UUBase.Common.Math.Geometry.Polyline(cur.points.ToList)
            Dim other As New UUBase.Common.Math.Geometry.Polyline(oth.points.ToList)
            ' Same measure as the other handler, first list against second, so the result does not
            ' depend on which list changed.
            Dim shortestDistance As Double = polyline.Points.Min(Function(s) other.CalculateDistance(s))

            Me.LabelX1.Text = String.Format(My.Resources.UI_Strings.str_Shortest_distance, shortestDistance)
        Else
            Me.LabelX1.Text = My.Resources.UI_Strings.str_Shortest_distance_polylines_not
        End If
    End Sub
End Class
