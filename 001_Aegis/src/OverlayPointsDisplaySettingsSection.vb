''' <summary>
''' Binds the collar centroid and projected collar centroid controls to an
''' OverlayPointsDisplaySettings object: a checkbox drives Visible, a line style selector drives
''' LineStyle and a numeric input drives LineLength for each of the two point sets. With
''' OnPropertyChanged, each edit is written to the settings object right away rather than when the
''' control loses focus. The overrides give the inherited section one tree node, one tab and one
''' panel.
''' </summary>
Public Class OverlayPointsDisplaySettingsSection

#Region "Properties"
    ''' <summary>
    ''' When Nothing, every control is left with no bindings.
    ''' </summary>
    Private _settings As OverlayPointsDisplaySettings

    Private Sub AddDataBindings()
        '::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::: COLLAR CENTROID
        chk_show_collar_centroid.DataBindings.Clear()
        If _settings IsNot Nothing Then
            chk_show_collar_centroid.DataBindings.Add("Checked", _settings.CollarCentroid, "Visible", True, DataSourceUpdateMode.OnPropertyChanged)
        End If

        chk_show_projected_collar_centroid.DataBindings.Clear()
        If _settings IsNot Nothing Then
            chk_show_projected_collar_centroid.DataBindings.Add("Checked", _settings.ProjectedCollarCentroid, "Visible", True, DataSourceUpdateMode.OnPropertyChanged)
        End If

        ls_collar.DataBindings.Clear()
        If _settings IsNot Nothing Then
            ls_collar.DataBindings.Add("SelectedLineStyle", _settings.CollarCentroid, "LineStyle", True, DataSourceUpdateMode.OnPropertyChanged)
        End If

        ls_projected_collar.DataBindings.Clear()
        If _settings IsNot Nothing Then
            ls_projected_collar.DataBindings.Add("SelectedLineStyle", _settings.ProjectedCollarCentroid, "LineStyle", True, DataSourceUpdateMode.OnPropertyChanged)
        End If

        di_centroid_line_length.DataBindings.Clear()
        If _settings IsNot Nothing Then
            di_centroid_line_length.DataBindings.Add("Value", _settings.CollarCentroid, "LineLength", True, DataSourceUpdateMode.OnPropertyChanged)
        End If

        di_projected.DataBindings.Clear()
        If _settings IsNot Nothing Then
            di_projected.DataBindings.Add("Value", _settings.ProjectedCollarCentroid, "LineLength", True, DataSourceUpdateMode.OnPropertyChanged)
        End If

        ' The tab is set on the node's Tag even when there are no settings to bind.
        node_parent.Tag = tab_collar_centroid
    End Sub

#End Region

#Region "Accessors"
    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return {tab_collar_centroid}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {SuperTabControlPanel_CollarCentroids}
    End Function
#End Region

End Class
