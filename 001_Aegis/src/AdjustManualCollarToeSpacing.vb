Public Class AdjustManualCollarToeSpacing
    Private _selectedHole As RingEntity

    ''' <summary>
    ''' Values go straight onto whichever ring set is active when OK is clicked; Cancel writes
    ''' nothing, so no undo is needed.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        _global.ActiveProject.ActiveScenario.ActiveRingSet.UseManualChargeSpacing = ManualChargeToeAndCollarSpacingCheckBox.Value
        _global.ActiveProject.ActiveScenario.ActiveRingSet.ManualChargeToeSpacing = chargeToeSpacingUnitNumericDisplayTextbox.Value
        _global.ActiveProject.ActiveScenario.ActiveRingSet.ManualChargeCollarSpacing = chargeCollarSpacingUnitNumericDisplayTextbox.Value
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
End Class
