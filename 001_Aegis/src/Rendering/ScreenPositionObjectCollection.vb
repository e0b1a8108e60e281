' Holds screen position objects in an observable collection whose base class tracks element
' property changes. Its collection-change, clear and Add overrides all end by deferring to the
' base collection.
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry

Namespace Rendering
Public Class ScreenPositionObjectCollection
    Inherits ObservableCollectionWithElementPropertyChanged(Of ScreenPositionObject)

#Region " CTOR "
    Public Sub New()
    End Sub
#End Region

#Region " OnCollectionChanged "
    Protected Overrides Sub OnCollectionChanged(e As Specialized.NotifyCollectionChangedEventArgs)

        If e.OldItems IsNot Nothing Then
            For Each item As ScreenPositionObject In e.OldItems
            Next
        End If

        If e.NewItems IsNot Nothing Then
            For Each item As ScreenPositionObject In e.NewItems
            Next
        End If

        MyBase.OnCollectionChanged(e)
    End Sub

    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
    End Sub

    ''' <summary>
    ''' Shadows Add only forwards to the base Add, so both paths insert the item the same way.
    ''' </summary>
    Public Shadows Sub Add(item As ScreenPositionObject)
        MyBase.Add(item)
    End Sub

#End Region

End Class
End Namespace
