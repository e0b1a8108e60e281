Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI
Imports UUBase.Common
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering
Imports calmeZo.Aegis.Base.Drawing
Imports Aegis.Rendering

Public Class MeshHullOverlay
	Inherits SceneItem


#Region "Properties"
	Private _DisplayStyle As PolygonStyle

	Public Property DisplayStyle As PolygonStyle

		Get
			' The default is assigned through the property setter, so the first read also hooks
			' the change handler and raises a DrawingStyle change.
			If _DisplayStyle Is Nothing Then Me.DisplayStyle = New PolygonStyle With {.OutlineColor = Color.Black, .OutlineStyle = Drawing2D.DashStyle.Solid, .OutlineThickness = 1.0F}
			Return Me._DisplayStyle

		End Get

		Set(ByVal value As PolygonStyle)
			If Me._DisplayStyle Is value Then Return
			' Unhook the old style first, or edits to a replaced style would keep reaching this
			' overlay.
			If Me._DisplayStyle IsNot Nothing Then RemoveHandler Me._DisplayStyle.PropertyChanged, AddressOf OnDisplayStyleChanged
			Me._DisplayStyle = value
			If Me._DisplayStyle IsNot Nothing Then AddHandler Me._DisplayStyle.PropertyChanged, AddressOf OnDisplayStyleChanged
			Me.OnPropertyChanged(PI_DRAWING_STYLE)

		End Set
	End Property
	Public Const PI_DRAWING_STYLE As String = "DrawingStyle"

	Private _Mesh As Mesh

	''' <summary>The hull of the mesh on the viewing plane, as its screen element computes it.</summary>
	Public Sub New(mesh As Mesh)
		_Mesh = mesh
	End Sub

	Public Property Mesh As Mesh
		Get
			Return Me._Mesh
		End Get
		Set(ByVal value As Mesh)
			' An equal mesh is ignored, so reassigning it raises no change notification.
			If Object.Equals(value, Me._Mesh) Then Return
			Me._Mesh = value
			Me.OnPropertyChanged(PI_MESH)

		End Set
	End Property
	Public Const PI_MESH As String = "Mesh"

	Private _ScreenElement As MeshHullScreenElement

	Public Property ScreenElement As MeshHullScreenElement
		Get
			Return Me._ScreenElement
		End Get
		Set(ByVal value As MeshHullScreenElement)
			If Me._ScreenElement Is value Then Return
			' The HullReady handler moves to the new element so that only its hulls trigger
			' redraws.
			If Me._ScreenElement IsNot Nothing Then RemoveHandler Me._ScreenElement.HullReady, AddressOf OnHullReady
			Me._ScreenElement = value
			If Me._ScreenElement IsNot Nothing Then AddHandler Me._ScreenElement.HullReady, AddressOf OnHullReady

		End Set

	End Property
#End Region

#Region "Methods"
	Public Overrides Sub Draw(ByVal g As Graphics, ByVal viewport As Viewport, ByVal viewing_plane As CoordinatePlane3, ByVal base_units As Boolean)
		' Nothing is drawn until hulls exist for this mesh. A later HullReady for it invalidates
		' the item.
		If Me.ScreenElement Is Nothing OrElse Me.ScreenElement.Hulls Is Nothing OrElse Me.Mesh Is Nothing OrElse Not Me.ScreenElement.Hulls.ContainsKey(Me.Mesh) OrElse Me.ScreenElement.Hulls(Me.Mesh) Is Nothing Then Return
		For Each poly In Me.ScreenElement.Hulls(Me.Mesh)
			BasicObjectDrawer.OutlineComplexPolygon(poly, g, viewport.Matrix, Me.GetPolygonStyle().Outline)
		Next
	End Sub

#End Region

#Region "Methods - Event handlers"
	Private Sub OnDisplayStyleChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

		' Edits inside the style object are reported as a change of the whole drawing style.
		Me.OnPropertyChanged(PI_DRAWING_STYLE)

	End Sub

	Private Sub OnHullReady(ByVal sender As Object, ByVal e As HullReadyEventArgs)

		' Hulls finished for other meshes are ignored.
		If e.Mesh Is Me.Mesh Then Me.OnSceneItemInvalidated()

	End Sub
#End Region

#Region "Methods - Helpers"
	Private Function GetPolygonStyle() As PolygonStyle

		' The style is rebuilt on each call. The outline is always opaque, 2 px and solid,
		' whatever thickness or dash DisplayStyle holds. The fill alpha is 100 of 255, about 39%.
		Return New PolygonStyle(New FillStyle(Color.FromArgb(100, Me.DisplayStyle.OutlineColor)), New LineStyle2(Color.FromArgb(255, Me.DisplayStyle.OutlineColor), 2.0F, Drawing2D.DashStyle.Solid), New UUBase.Common.String.TextLabel(String.Empty, New TextStyle()))

	End Function

#End Region

End Class
