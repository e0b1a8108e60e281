Imports System.Xml.Linq
Imports Svg

Namespace SVG

    ''' <summary>
    ''' A symbol drawn from an SVG document: stamped centred on a point, in one colour, at a size.
    ''' A document without shapes is stamped as a solid dot.
    ''' </summary>
    Public Class SVGStamp

        Private ReadOnly _document As SvgDocument
        ' The document painted in each colour it was drawn in, made on the first draw in that colour.
        Private ReadOnly _coloured As New Dictionary(Of Integer, SvgDocument)

        Public Sub New(document As XDocument)
            _document = SvgDocument.FromSvg(Of SvgDocument)(document.ToString())
        End Sub

        ''' <summary>The SVG file of that name.</summary>
        Public Sub New(fileName As String)
            _document = SvgDocument.Open(Of SvgDocument)(fileName)
        End Sub

        ''' <summary>The document the stamp draws.</summary>
        Public ReadOnly Property FullSVGDoc As SvgDocument
            Get
                Return _document
            End Get
        End Property

        ''' <summary>The document as XML text.</summary>
        Public ReadOnly Property XMLString As String
            Get
                Return _document.GetXML()
            End Get
        End Property

        ''' <summary>Whether the document holds no shape to draw.</summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Not _document.Descendants().OfType(Of SvgVisualElement)().Any()
            End Get
        End Property

        ''' <summary>
        ''' Draws the symbol in color, centred on center, its larger side size pixels long; a
        ''' negative size draws it at the size the document gives.
        ''' </summary>
        Public Sub Draw(g As Graphics, center As PointF, color As Color, size As Single)
            Dim natural = _document.GetDimensions()
            If IsEmpty Then
                Dim diameter = If(size < 0, Math.Max(natural.Width, natural.Height), size)
                Using brush As New SolidBrush(color)
                    g.FillEllipse(brush, center.X - diameter / 2, center.Y - diameter / 2, diameter, diameter)
                End Using
                Return
            End If

            Dim drawn As SizeF = natural
            If size >= 0 AndAlso natural.Width > 0 AndAlso natural.Height > 0 Then
                Dim factor = size / Math.Max(natural.Width, natural.Height)
                drawn = New SizeF(natural.Width * factor, natural.Height * factor)
            End If

            Dim coloured As SvgDocument = Nothing
            If Not _coloured.TryGetValue(color.ToArgb(), coloured) Then
                coloured = SvgDocument.FromSvg(Of SvgDocument)(XMLString)
                SetColor(coloured, color)
                _coloured(color.ToArgb()) = coloured
            End If
            Dim state = g.Save()
            Try
                g.TranslateTransform(center.X - drawn.Width / 2, center.Y - drawn.Height / 2)
                coloured.Draw(g, drawn)
            Finally
                g.Restore(state)
            End Try
        End Sub

    End Class

End Namespace
