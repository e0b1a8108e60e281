''' <summary>
''' Dialog that loads the active ring set's manual charge spacing flag and its toe and collar
''' lengths into controls, then writes them back only on OK; Cancel closes with the ring set
''' unchanged.
''' </summary>
Public Class AdjustManualCollarToeSpacing
    Private _selectedHole As RingEntity

    ''' <summary>The active ring set's manual spacing of charges from collars and toes, and whether it is used.</summary>
    Public Sub New(globalSettings As GlobalSettings, ringEntity As RingEntity)
        MyBase.New(globalSettings)
        InitializeComponent()
        _selectedHole = ringEntity
        Dim ringSet As RingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        ' Both spacing boxes get a length converter and the project's metric setting before their
        ' values are loaded.
        For Each textbox In {chargeToeSpacingUnitNumericDisplayTextbox, chargeCollarSpacingUnitNumericDisplayTextbox}
            textbox.Units = New UUBase.Common.Math.Units.LengthConverter(1)
            textbox.DisplayBaseUnits = _global.ActiveProject.Metric
        Next
        ManualChargeToeAndCollarSpacingCheckBox.Value = ringSet.UseManualChargeSpacing
        chargeToeSpacingUnitNumericDisplayTextbox.Value = ringSet.ManualChargeToeSpacing
        chargeCollarSpacingUnitNumericDisplayTextbox.Value = ringSet.ManualChargeCollarSpacing
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' The ring set is looked up again through the active project and scenario, so the values
        ' go to whichever ring set is active when OK is pressed.
        _global.ActiveProject.ActiveScenario.ActiveRingSet.UseManualChargeSpacing = ManualChargeToeAndCollarSpacingCheckBox.Value
        _global.ActiveProject.ActiveScenario.ActiveRingSet.ManualChargeToeSpacing = chargeToeSpacingUnitNumericDisplayTextbox.Value
        _global.ActiveProject.ActiveScenario.ActiveRingSet.ManualChargeCollarSpacing = chargeCollarSpacingUnitNumericDisplayTextbox.Value
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
End Class
