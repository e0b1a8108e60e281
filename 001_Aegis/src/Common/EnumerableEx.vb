' Extension helpers that wrap lists or sequences in a BindingList and rebind a grid by clearing
' its DataSource before assigning a new BindingList.
Imports Aegis
Imports System.ComponentModel

Namespace Common
Module EnumerableEx

    <Runtime.CompilerServices.Extension>
    Public Function ToBindingList(Of T)(ByVal q As IList(Of T)) As BindingList(Of T)
        ' Wraps q without copying, so edits through the BindingList change q.
        Return New BindingList(Of T)(q)
    End Function

    <Runtime.CompilerServices.Extension>
    Public Function ToBindingList(Of T)(ByVal q As IEnumerable(Of T)) As BindingList(Of T)
        ' ToArray takes a snapshot, so later changes to the source sequence are not seen.
        Return New BindingList(Of T)(q.ToArray())
    End Function

    <Runtime.CompilerServices.Extension>
    Public Sub Grid_Refill(Of T)(ByVal g As Stroma.Grid.GridControl, l As List(Of T))

        ' Clears the old binding before the new list is attached.
        g.DataSource = Nothing
        g.DataSource = l.ToBindingList

    End Sub


    <Runtime.CompilerServices.Extension>
    Public Sub Grid_Refill(Of T As UUBase.Common.Core.Interfaces.ICoreEntity)(ByVal g As Stroma.Grid.GridControl, r As UUBase.Data.Core.IRepository(Of T))

        g.DataSource = Nothing
        g.DataSource = r.Items.ToBindingList

    End Sub

End Module

End Namespace
