' An options page that edits a CircleOverlayDisplaySettings object through a circle grid, two
' bound checkboxes and a colour picker. The constructor builds the controls, optionally renames
' the root node, and then wires the grid and the bindings to the settings. Grid edits are written
' straight back to the settings. When the settings reload their values, the bindings and the grid
' are rebuilt from them. The root node's caption also decides which help topic the page opens.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core.Interfaces

Public Class CircleOverlayDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection


    ''' <summary>The page of a circle overlay (toe or collar circles), under the caption given.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As CircleOverlayDisplaySettings, caption As String)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        If Not String.IsNullOrEmpty(caption) Then node_circles.Text = caption
        ' Must run after InitializeComponent, because it uses the designer-created controls.
        LoadSettings()
    End Sub

    Private Sub LoadSettings()
        LoadFormValues()
        node_circles.Tag = tab_circles

        ' If _settings is Nothing, the grid and both handlers are skipped, and only the bindings
        ' step runs.
        Dim settings As CircleOverlayDisplaySettings = CType(_settings, CircleOverlayDisplaySettings)
        If settings IsNot Nothing Then
            ' The grid shows metric or imperial units according to the active project's Metric
            ' flag.
            grid_circles.DisplayBaseUnits = _global.ActiveProject.Metric
            grid_circles.SetUpCircles(settings.Circles, settings.DefaultCircleStyle, settings.ShowSpacingCircle)

            ' On every grid change, the default style's line style, the spacing-circle flag and
            ' the whole circle list are copied back into the settings.
            AddHandler grid_circles.CircleListUpdated, Sub()
                                                           Dim style As CircleSettings = grid_circles.GetActualCircleStyle()
                                                           settings.DefaultCircleStyle.Load(CType(style.LineStyle, IBindableObject))
                                                           settings.ShowSpacingCircle = style.Enabled
                                                           settings.Circles = grid_circles.BuildCircleList()
                                                       End Sub

            ' A reload rebinds the controls and refills the grid, so outside changes to the
            ' settings show up on the page.
            AddHandler settings.ValuesLoaded, Sub()
                                                  LoadFormValues()
                                                  grid_circles.SetUpCircles(settings.Circles, settings.DefaultCircleStyle, settings.ShowSpacingCircle)
                                              End Sub

        End If
    End Sub

    Private Sub LoadFormValues()
        ' Clearing before adding keeps one binding per property, because this method runs again on
        ' each ValuesLoaded.
        cb_enabled.DataBindings.Clear()
        If _settings IsNot Nothing Then
            cb_enabled.DataBindings.Add(New Binding("Checked", _settings, "ShowSpacingCircle", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        cb_show_highlight.DataBindings.Clear()
        If _settings IsNot Nothing Then
            cb_show_highlight.DataBindings.Add(New Binding("Checked", _settings, "ShowHighlightCommandCircle", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        cp_highlight.DataBindings.Clear()
        If _settings IsNot Nothing Then
            cp_highlight.DataBindings.Add(New Binding("Text", _settings, "HighlightColor", True, DataSourceUpdateMode.OnPropertyChanged))
        End If
        ' Removing before adding keeps a single subscription across repeated calls.
        RemoveHandler cp_highlight.SelectedColorChanged, AddressOf cp_highlight_SelectedColorChanged
        AddHandler cp_highlight.SelectedColorChanged, AddressOf cp_highlight_SelectedColorChanged

    End Sub

    Private Sub cp_highlight_SelectedColorChanged(sender As Object, e As EventArgs)
        ' The picker's colour is written to the settings directly, alongside the Text binding on
        ' HighlightColor.
        CType(_settings, CircleOverlayDisplaySettings).HighlightColor = cp_highlight.SelectedColor
    End Sub

    Public Overrides Function GetRootNode() As Node
        Return node_circles
    End Function

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        ' The first caption that matches wins, and any other caption falls through to the
        ' burden-circles topic.
        Select Case True
            Case My.Resources.UI_Strings.str_Toe_Circles.Equals(node_circles.Text)
                Return TopicIds.HelpTopicIds.IDH_TOPIC_TOE_CIRCLES
            Case My.Resources.UI_Strings.str_Collar_Circles.Equals(node_circles.Text)
                Return TopicIds.HelpTopicIds.IDH_TOPIC_COLLAR_CIRCLES
            Case Else
                Return TopicIds.HelpTopicIds.IDH_TOPIC_BURDEN_CIRCLES
        End Select
    End Function

    Protected Overrides Function GetSuperTabs() As SuperTabItem()
        Return {tab_circles}
    End Function

    Protected Overrides Function GetSuperTabPanels() As SuperTabControlPanel()
        Return {stcp_circles}
    End Function

End Class
