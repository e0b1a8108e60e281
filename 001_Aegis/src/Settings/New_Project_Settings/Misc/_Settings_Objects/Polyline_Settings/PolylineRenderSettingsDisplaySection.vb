' Settings page for polyline rendering. Its overrides supply the tree node, tab and panel that the
' page is shown in. It also forwards edits made in the conditional style grid to the shared
' displaySettings.
Namespace Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Public Class PolylineRenderSettingsDisplaySection

	Private ReadOnly displaySettings As PolylineRenderSettings

	''' <summary>
	''' Runs on the grid's DataChanged event, which is unhooked in OnDisposeControl.
	''' </summary>
	Private Sub StylesChanged(sender As Object, e As EventArgs)
		Me.displaySettings.StylesChanged()
	End Sub

#Region "Overrides"

	Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node

		Return Me.node_polylines

	End Function

	Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds

		' This section has no help topic.
		Return Nothing

	End Function

	Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()

		Return New DevComponents.DotNetBar.SuperTabItem() {Me.tab_polylines}

	End Function

	Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()

		Return New DevComponents.DotNetBar.SuperTabControlPanel() {Me.SuperTabControlPanel_Polylines}

	End Function

	Public Overrides Sub OnDisposeControl()

		MyBase.OnDisposeControl()

		' Unhooking the handler stops the grid from calling into displaySettings once the page is
		' disposed.
		RemoveHandler Me.PolylineConditionalStyleGrid1.DataChanged, AddressOf Me.StylesChanged

	End Sub

#End Region

End Class
End Namespace
