''' <summary>
''' Parameter panel for a bulk hole-diameter change. It fills the diameter list from the ring set's
''' drill and exposes the chosen diameter and the loaded and unloaded checkboxes. SaveParameter
''' stores nothing.
''' </summary>
Public Class BulkOpChangeHoleDiameter
    Implements IBulkParameter

    ''' <summary>The diameters of the ring set's drill rig, in the project's units.</summary>
    Public Sub New(ringSet As RingSet)
        InitializeComponent()
        Dim drill = ringSet?.Drill
        ' With no ring set or no drill, the diameter list is left uninitialized.
        If drill IsNot Nothing Then
            cmbHoleDiameter.Initialize(drill.AvailableHoleDiameters, Nothing, ringSet.Scenario.Project.Metric)
        End If
    End Sub

    Public Sub SaveParameter() Implements IBulkParameter.SaveParameter
    End Sub

    Public ReadOnly Property HoleDiameter As Double
        Get
            Return cmbHoleDiameter.SelectedHoleDiameter
        End Get
    End Property

    Public ReadOnly Property IsCheckedLoaded As Boolean
        Get
            Return chkLoaded.Checked
        End Get
    End Property

    Public ReadOnly Property IsCheckedUnloaded As Boolean
        Get
            Return chkUnLoaded.Checked
        End Get
    End Property
End Class
