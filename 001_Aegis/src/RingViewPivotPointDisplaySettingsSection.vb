''' <summary>
''' Connects the controls of a ring view pivot-point settings page to a settings object, so that
''' each edit reaches the object as soon as the control changes. The constructor calls the base,
''' builds the controls and then adds the bindings. Each control's bindings are cleared before new
''' ones are added, so running the setup again leaves one binding per property. The automatic-name
''' flag switches the sequence combo, the reverse checkbox and the name-format grid on or off, and
''' the collar-line flag does the same for the line style picker. The three overrides return the
''' tree node, tab item and tab panel that belong to this page.
''' </summary>
Public Class RingViewPivotPointDisplaySettingsSection

    ''' <summary>The page of the ring view's pivot points: markers, collar-pivot lines and automatic names.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As RingViewPivotPointDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' This must come after InitializeComponent, because it binds the controls that call
        ' creates.
        AddBindings()
    End Sub
    Private Sub AddBindings()
        chkShowPivotPoint.DataBindings.Clear()
        chkShowPivotPoint.DataBindings.Add(New Binding(NameOf(chkShowPivotPoint.Checked), _settings, (NameOf(RingViewPivotPointDisplaySettings.ShowPivotPoints)), True, DataSourceUpdateMode.OnPropertyChanged))

        chkShowHoleCollarPivotLine.DataBindings.Clear()
        chkShowHoleCollarPivotLine.DataBindings.Add(New Binding(NameOf(chkShowHoleCollarPivotLine.Checked), _settings, (NameOf(RingViewPivotPointDisplaySettings.ShowHoleCollarPivotLines)), True, DataSourceUpdateMode.OnPropertyChanged))

        lspLineStyle.DataBindings.Clear()
        lspLineStyle.DataBindings.Add(New Binding(NameOf(lspLineStyle.SelectedLineStyle), _settings, (NameOf(RingViewPivotPointDisplaySettings.HoleCollarPivotLineStyle)), True, DataSourceUpdateMode.OnPropertyChanged))
        ' Formatting is off for this binding. Because Enabled follows ShowHoleCollarPivotLines, a
        ' line style can only be picked while collar-pivot lines are shown.
        lspLineStyle.DataBindings.Add(New Binding(NameOf(lspLineStyle.Enabled), _settings, (NameOf(RingViewPivotPointDisplaySettings.ShowHoleCollarPivotLines)), False, DataSourceUpdateMode.OnPropertyChanged))

        chkShowPivotName.DataBindings.Clear()
        chkShowPivotName.DataBindings.Add(New Binding(NameOf(chkShowPivotName.Checked), _settings, (NameOf(PivotPointDisplaySettings.ShowPivotAutomaticName)), True, DataSourceUpdateMode.OnPropertyChanged))

        ' The enum type is set here, before SelectedEnumValue is assigned below.
        cmbNameSequence.EnumerationType = GetType(RingViewPivotPointDisplaySettings.PivotNameSequence)
        cmbNameSequence.DataBindings.Clear()
        cmbNameSequence.DataBindings.Add(New Binding(NameOf(cmbNameSequence.Enabled), _settings, (NameOf(PivotPointDisplaySettings.ShowPivotAutomaticName)), True, DataSourceUpdateMode.OnPropertyChanged))
        ' The combo's selected value has no binding. It is copied in once here, and the
        ' SelectionChangeCommitted handler writes changes back.
        Dim pivotSettings = CType(_settings, RingViewPivotPointDisplaySettings)

        cmbNameSequence.SelectedEnumValue = pivotSettings.PivotAutomaticNameSequence

        chkReverseSequence.DataBindings.Clear()
        chkReverseSequence.DataBindings.Add(New Binding(NameOf(chkReverseSequence.Enabled), _settings, (NameOf(PivotPointDisplaySettings.ShowPivotAutomaticName)), True, DataSourceUpdateMode.OnPropertyChanged))
        chkReverseSequence.DataBindings.Add(New Binding(NameOf(chkReverseSequence.Checked), _settings, (NameOf(RingViewPivotPointDisplaySettings.PivotAutomaticNameSequenceReverse)), True, DataSourceUpdateMode.OnPropertyChanged))

        ' The grid is given the settings object directly; only its Enabled state is bound.
        PivotNameFormatGrid1.InitializaDataSource(pivotSettings)
        PivotNameFormatGrid1.DataBindings.Clear()
        PivotNameFormatGrid1.DataBindings.Add(New Binding(NameOf(PivotNameFormatGrid1.Enabled), _settings, (NameOf(PivotPointDisplaySettings.ShowPivotAutomaticName)), True, DataSourceUpdateMode.OnPropertyChanged))

        ' The Tag links the tree node to this page's tab item, so the tab item can be reached from
        ' the node.
        PivotPointsNode.Tag = SuperTabItem1

    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return PivotPointsNode
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return {SuperTabItem1}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {SuperTabControlPanel1}
    End Function

    Private Sub cmbNameSequence_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbNameSequence.SelectionChangeCommitted
        ' This handler is the only path from the combo back into the settings.
        CType(_settings, RingViewPivotPointDisplaySettings).PivotAutomaticNameSequence = CType(cmbNameSequence.SelectedEnumValue, PivotPointDisplaySettings.PivotNameSequence)
    End Sub
End Class
