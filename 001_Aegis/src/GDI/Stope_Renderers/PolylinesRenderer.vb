Imports UUBase.Common
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering
Imports calmeZo.Aegis.Base.Drawing

Namespace GDI.Stope_Renderers

	''' <summary>
	''' Draws each path in the map with the line style paired to it.
	''' </summary>
	Public Class PolylinesRenderer
		Inherits Rendering.SceneItem

#Region "Properties"
		Private _PathsAndStyle As Dictionary(Of AegisPath, LineStyle2)


		Public Property PathsAndStyle As Dictionary(Of AegisPath, LineStyle2)
			Get
				Return Me._PathsAndStyle
			End Get

			Set(ByVal value As Dictionary(Of AegisPath, LineStyle2))
				If Me._PathsAndStyle Is value Then Return
				Me._PathsAndStyle = value
				' Only assigning a different dictionary redraws. Edits inside the current
				' dictionary do not.
				Me.OnSceneItemInvalidated()
			End Set
		End Property


#End Region

		Public Overrides Sub Draw(ByVal g As Graphics, ByVal viewport As Viewport, ByVal viewingPlane As CoordinatePlane3, ByVal projectUsesMetric As Boolean)

			MyBase.Draw(g, viewport, viewingPlane, projectUsesMetric)
			If Me._PathsAndStyle Is Nothing Then Return

			'Draw every path with its style
			For Each pathsAndStyles In Me._PathsAndStyle
				Dim path = pathsAndStyles.Key
				' A fresh renderer is built for every path on every draw, so nothing is kept
				' between frames.
				Dim drawer = New PolylineProjectionRenderer(path)
				drawer.DisplayStyle = pathsAndStyles.Value
				drawer.Draw(g, viewport, viewingPlane, projectUsesMetric)
			Next

		End Sub


	End Class


End Namespace
