Imports calmeZo.Aegis.UI.Assets
Imports UUBase
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering

Namespace GDI.Scene.Scene_Layers.General.Points
    Public Class PointsProjectionRenderer
        Inherits Rendering.SceneItem
#Region "Properties"

        Public Property PointsAndStyle As Dictionary(Of PointAsset, PointStyle)


#End Region

#Region "Methods"

        ''' <summary>
        ''' Parsed stamps are cached per style so each style's SVG is parsed once. Entries are never
        ''' removed.
        ''' </summary>
        Private Svg_line As New Dictionary(Of PointStyle, UUBase.SVG.SVGStamp)
        Public Overrides Sub Draw(g As Graphics, viewport As Viewport, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, baseUnits As Boolean)

            ' A hidden item, or a null or empty map, draws nothing.
            If Not Show OrElse PointsAndStyle Is Nothing OrElse Not PointsAndStyle.Any() Then Return

            For Each point In PointsAndStyle
                Dim screen_point = WorldCoordinates.Project_To_Screen(New UUBase.Common.Math.Geometry.Point3(point.Key.PointX, point.Key.PointY, point.Key.PointZ), plane, viewport)

                Dim stamp As UUBase.SVG.SVGStamp

                Dim style = point.Value
                If Svg_line.ContainsKey(style) Then
                    stamp = Svg_line(style)
                Else
                    ' XDocument.Parse throws on malformed XmlData, which ends the draw for all
                    ' remaining points.
                    stamp = New UUBase.SVG.SVGStamp(Xml.Linq.XDocument.Parse(style.XmlData))
                    Svg_line(style) = stamp
                End If

                'Draw The plan as stamp
                stamp.Draw(g, screen_point, style.Color, CSng(style.Scale * 5.0))

                'Draw The point text
                Using fontPoint = New Font(style.TextStyle.FontFamily, style.TextStyle.FontSize, style.TextStyle.FontStyle),
                      textBrush = New SolidBrush(style.TextStyle.TextColor)
                    Dim textSize = g.MeasureString(point.Key.Name, fontPoint)
                    ' The label is centred under the point, one text height below it. For example,
                    ' 40x12 text at (100,50) starts at (80,62).
                    Dim txtptn = New PointF(screen_point.X - (textSize.Width / 2.0F), textSize.Height + screen_point.Y)
                    g.DrawString(point.Key.Name, fontPoint, textBrush, txtptn)
                End Using
            Next

        End Sub

#End Region

    End Class

End Namespace
