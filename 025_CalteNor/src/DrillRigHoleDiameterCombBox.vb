Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Public Class DrillRigHoleDiameterCombBox

    ''' <summary>
    ''' Adds one item per available diameter, labelled in millimetres or, when metric is False,
    ''' converted to inches. It selects the item whose diameter matches the hole's radius within
    ''' 0.001 m, and falls back to the first item.
    ''' </summary>
    Public Sub Initialize(ByVal available As IEnumerable(Of DrillRigHoleDiameter), ByVal hole As Hole, ByVal metric As Boolean)
        For Each diameter As DrillRigHoleDiameter In available
            Dim name As String = String.Format(My.Resources.String_HoleDiameterFormat, diameter.HoleDiameter.ToString(), My.Resources.str_mm)
            If Not metric Then
                name = Length.Convert(diameter.HoleDiameter, Length.unit.millimeter, Length.unit.inch).ToString(My.Resources.Format_Meas_diameterInch)
            End If
            Dim menuItem As New DevComponents.DotNetBar.ButtonItem(name, name)
            ' The Tag keeps the raw millimetre value, whatever units the label shows.
            menuItem.Tag = diameter.HoleDiameter
            MyBase.Items.Add(menuItem)
            ' The diameter is in millimetres, so halving it and dividing by 1000 gives a radius in
            ' metres: 102 mm becomes 0.051.
            If hole IsNot Nothing AndAlso System.Math.Abs(hole.Radius - (diameter.HoleDiameter / 2000)) < 0.001 Then
                MyBase.SelectedIndex = MyBase.Items.IndexOf(menuItem)
            ElseIf MyBase.SelectedIndex < 0 Then
                MyBase.SelectedIndex = 0
            End If
        Next
    End Sub
    Public ReadOnly Property SelectedHoleDiameter() As Double
        Get
            ' Returns the selected item's Tag rather than its label, so the value is in
            ' millimetres even when inches are displayed.
            Return CDbl(DirectCast((MyBase.Items(MyBase.SelectedIndex)), DevComponents.DotNetBar.ButtonItem).Tag)
        End Get
    End Property
End Class
