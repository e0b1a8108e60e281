' Binds the adjacent-ring tolerance input, the hole-label checkbox and the hole-label style picker
' to the section's _settings object through Windows Forms data binding, writing edits back as each
' control property changes.
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.UI.Tree
Partial Public Class RingViewItemAdjacentRingSettingsSection

    Private Sub InitializeDataBinding()
        ControlExtensions.Initialize(Me.inpRingTolerance, New UUBase.Common.Math.Units.LengthConverter(1), 1, 3, _global.ActiveProject.Metric, 3)
        ' Clearing first stops a repeated call from binding the same property twice, which Windows
        ' Forms rejects with an exception.
        Me.inpRingTolerance.DataBindings.Clear()
        Me.inpRingTolerance.DataBindings.Add(New System.Windows.Forms.Binding("BaseValue", Me._settings, "AdjacentRingTolerance", True, DataSourceUpdateMode.OnPropertyChanged))
        ' Each control also binds UUValue to the settings' Metric property, so all three controls
        ' follow a change of Metric.
        Me.inpRingTolerance.DataBindings.Add(New System.Windows.Forms.Binding("UUValue", Me._settings, "Metric", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.chkShowHoleLabel.DataBindings.Clear()
        Me.chkShowHoleLabel.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me._settings, "ShowHoleLabel", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.chkShowHoleLabel.DataBindings.Add(New System.Windows.Forms.Binding("UUValue", Me._settings, "Metric", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.tsHoleLabelStyle.DataBindings.Clear()
        Me.tsHoleLabelStyle.DataBindings.Add(New Binding("SelectedTextStyle", Me._settings, "HoleLabel", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.tsHoleLabelStyle.DataBindings.Add(New System.Windows.Forms.Binding("UUValue", Me._settings, "Metric", True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

End Class
