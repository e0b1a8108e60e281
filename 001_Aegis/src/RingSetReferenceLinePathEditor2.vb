Imports Aegis.Extensions
Partial Class RingSetReferenceLinePathEditor2

    Private MyRingSetReferenceLineNode As RingSetReferenceLineNode

    ''' <summary>The path editor for a ring set's reference line: the new path goes to the tree node (ReplacePath).</summary>
    Public Sub New(globalSettings As GlobalSettings, path As AegisPath, node As RingSetReferenceLineNode)
        MyBase.New(globalSettings, path)
        InitializeComponent()
        MyRingSetReferenceLineNode = node
    End Sub


    Protected Overrides Sub ReplacePath(ByVal new_path As AegisPath)
        Dim rs = _global.ActiveProject.ActiveScenario.ActiveRingSet

        'prepare for countering rings that intersect path
        Dim BadRing As Boolean = False
        Dim NegativeLengthPath As Boolean = False

        'for each ring check intersection
        For Each r In rs.RingEntities
            ' Rings without a plane cannot be tested and are skipped, not rejected.
            If r Is Nothing OrElse r.Ring Is Nothing Then
                Continue For
            End If

            If r.Ring.plane Is Nothing Then
                Continue For
            End If

            ' s is the distance along the path where the ring's plane meets it; with length 10, s
            ' from -0.01 to 10.01 passes.
            Dim s As Double = UUBase.Common.Math.Geometry.Intersections.IntersectionComponentPlanePath(new_path, r.Ring.plane)

            'INFO: Disallow intersection at Poi 0 (-0.01)
            If s < -0.01 Then
                BadRing = True
                Exit For
            ElseIf s > new_path.length + 0.01 Then
                BadRing = True
                Exit For
            End If
        Next

        If new_path.length <= 0 Then
            NegativeLengthPath = True
        End If

        ' The ring error wins over the length error, and either leaves everything unchanged.
        If BadRing Then
            MessageBox.Show(My.Resources.UI_Strings.str_Reference_line_could_not_be_updated1, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf NegativeLengthPath Then
            MessageBox.Show(My.Resources.UI_Strings.str_Reference_line_could_not_be_updated, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'remove any lines that occur on the current path
        _global.ActiveProject.RemoveLineFromCadRingSetReferenceLinePaths(_current_path)

        ' Must follow the removal above, which uses the old _current_path to clear its drawing.
        rs.ReferenceLine = new_path
        _current_path = new_path
        MyRingSetReferenceLineNode.Path = new_path

    End Sub
End Class
