Imports UUBase

Partial Public Class InitializeBlastColorsCommand

    ''' <summary>
    ''' Each blast of the scenarios that has no colour yet gets the next colour of its scenario's
    ''' colour wheel, one that no other blast of that scenario has.
    ''' </summary>
    Public Sub New(scenarios As List(Of Scenario))
        Commands = New Queue(Of AbstractUndoableCommand)
        For Each s In scenarios
            Dim used = BlastEnumerableExtensions.GetAllDistinctBlastColors(s.Blasts.ToList)
            For Each b In s.Blasts
                If Not b.Color.IsEmpty Then Continue For
                Dim color = s.GetNextBlastColor(used)
                used.Add(color)
                Commands.Enqueue(New UpdateBlastColorCommand(b, color))
            Next
        Next
    End Sub

End Class
