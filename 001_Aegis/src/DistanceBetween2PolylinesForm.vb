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
            ' Min throws on an empty sequence, so each line must hold at least one point.
            Dim shortestDistance As Double = DistanceBetweenLines(polyline, other)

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
            ' Same measure as the other handler, so the result does not depend on which list changed.
            Dim shortestDistance As Double = DistanceBetweenLines(polyline, other)

            Me.LabelX1.Text = String.Format(My.Resources.UI_Strings.str_Shortest_distance, shortestDistance)
        Else
            Me.LabelX1.Text = My.Resources.UI_Strings.str_Shortest_distance_polylines_not
        End If
    End Sub

    ''' <summary>
    ''' The shortest distance between two lines: from each vertex of either line to the other line,
    ''' and, for each pair of segments, between the points where they pass closest, when both lie
    ''' inside their segments (zero where the lines cross).
    ''' </summary>
    Private Shared Function DistanceBetweenLines(first As Polyline, second As Polyline) As Double
        Dim shortest As Double = Math.Min(first.Points.Min(Function(p) second.CalculateDistance(p)),
                                          second.Points.Min(Function(p) first.CalculateDistance(p)))
        For Each seg1 In first.Segments
            For Each seg2 In second.Segments
                ' Where the segments' lines pass closest, as distances along each from its first point.
                ' Parallel segments give no single pair (NaN); their vertices above already give the distance.
                Dim c = Line.getSkewComponents(seg1, seg2)
                If c.Item1 > 0 AndAlso c.Item1 < seg1.Length AndAlso c.Item2 > 0 AndAlso c.Item2 < seg2.Length Then
                    shortest = Math.Min(shortest, Point3.distanceBetween(seg1.getPointAt(c.Item1), seg2.getPointAt(c.Item2)))
                End If
            Next
        Next
        Return shortest
    End Function
End Class
