Imports Svg

Namespace SVG

    ''' <summary>Changes to SVG documents that the program's icons need.</summary>
    Public Module SVGModule

        ''' <summary>
        ''' Paints the whole drawing in one colour: the document's own fill (which the shapes that
        ''' set none take over) and every fill and stroke a shape sets, all but those set to none.
        ''' </summary>
        Public Sub SetColor(document As SvgDocument, color As Color)
            Dim paint As New SvgColourServer(color)
            document.Fill = paint
            For Each element In document.Descendants()
                If IsPainted(element.Fill) Then element.Fill = paint
                If IsPainted(element.Stroke) Then element.Stroke = paint
            Next
        End Sub

        Private Function IsPainted(server As SvgPaintServer) As Boolean
            Return server IsNot Nothing AndAlso server IsNot SvgPaintServer.None AndAlso server IsNot SvgPaintServer.NotSet
        End Function

    End Module

End Namespace
