' Converts PolylineRenderSettings to and from a data package, turning each conditional style into
' a PolylineConditionalStyleDP and back again. GetDataPackage builds the package, and
' LoadFromDataPackage rebuilds a settings object from it.
Namespace Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Public Class PolylineRenderSettingsDP

	Public Property ConditionalStyles As List(Of PolylineConditionalStyleDP)

	Public Shared Function GetDataPackage(ByVal item As PolylineRenderSettings) As PolylineRenderSettingsDP

		Dim dp As New PolylineRenderSettingsDP

		Dim list = New List(Of PolylineConditionalStyleDP)

		' The item passed in and its ConditionalStyles must not be Nothing. Styles are added in
		' the same order they are listed.
		For Each thing In item.ConditionalStyles

			list.Add(PolylineConditionalStyleDP.GetDataPackage(thing))

		Next

		dp.ConditionalStyles = list

		Return dp

	End Function

	Public Shared Function LoadFromDataPackage(ByVal dataPackage As PolylineRenderSettingsDP) As PolylineRenderSettings

		' A Nothing package gives Nothing back instead of an empty settings object.
		If dataPackage IsNot Nothing Then

			Dim item As New PolylineRenderSettings

			Dim list = New List(Of PolylineConditionalStyle)

			For Each thing In dataPackage.ConditionalStyles

				list.Add(PolylineConditionalStyleDP.LoadFromDataPackage(thing))

			Next

			item.ConditionalStyles = list

			Return item

		Else

			Return Nothing

		End If

	End Function

	Public Shared Function GetAcceptableTypeNames() As String()

		' The name comes from NameOf, so renaming this class also changes the accepted name.
		Return {NameOf(PolylineRenderSettingsDP)}

	End Function

End Class
End Namespace
