Imports UUBase.Common.Core

Public Class ChangeHoleDiameters
    Inherits AbstractBulkOp

#Region " Fields - Updated by InitBulkOp "

    Private _bulkOpChangeHoleDiameter As BulkOpChangeHoleDiameter

    ''' <summary>Gives the checked holes the diameter chosen in the operation's panel.</summary>
    Public Sub New(scenario As Scenario, parameters As UserControl)
        MyBase.New(scenario)
        _bulkOpChangeHoleDiameter = DirectCast(parameters, BulkOpChangeHoleDiameter)
    End Sub

#End Region

#Region " Overrides from AbstractBulkOp "

    Protected Overrides Function BulkOpHoles(ByVal re As RingEntity, ByVal holes() As Hole) As Integer

        'ChangeHoleDiamter of Hole to nd

        Dim nd As Double = _bulkOpChangeHoleDiameter.HoleDiameter

        Dim numholesupdated As Integer = 0
        For Each h As Hole In holes

            ' Loaded holes follow the loaded box, and holes with no charges the unloaded box.
            If (h.Charges.Count > 0 AndAlso _bulkOpChangeHoleDiameter.IsCheckedLoaded) OrElse (h.Charges.Count = 0 AndAlso _bulkOpChangeHoleDiameter.IsCheckedUnloaded) Then

                ' Example: a diameter of 102 gives a radius of 0.051.
                h.Radius = nd / 2000.0
                numholesupdated += 1

                'Now run through each charge on hole
                For Each c As Charge In h.Charges
                    'Check id all charges are smaller than the diameter of the hole
                    c.Radius = Math.Min(c.Radius, h.Radius)
                Next
            End If
        Next

        ' The ring's drilling diameter is updated even when no hole matched.
        If re.DrillingParameters IsNot Nothing Then
            re.DrillingParameters.HoleDiameter = nd
        End If

        Return numholesupdated

    End Function


#End Region

End Class
