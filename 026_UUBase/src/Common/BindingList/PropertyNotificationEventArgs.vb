Imports System.ComponentModel

Namespace Common.BindingList

    ''' <summary>
    ''' The change of a property, with its value before and after and the object that holds it (Item;
    ''' a StromaBindingList fills it in when it passes the change on).
    ''' </summary>
    Public Class PropertyNotificationEventArgs
        Inherits PropertyChangedEventArgs

        Public Sub New(propertyName As String)
            MyBase.New(propertyName)
        End Sub

        Public Sub New(propertyName As String, oldValue As Object, newValue As Object, Optional item As Object = Nothing)
            MyBase.New(propertyName)
            Me.OldValue = oldValue
            Me.NewValue = newValue
            Me.Item = item
        End Sub

        Public ReadOnly Property OldValue As Object
        Public ReadOnly Property NewValue As Object
        Public ReadOnly Property Item As Object
    End Class

    ''' <summary>A coming change of a property, which a handler stops by setting Cancel.</summary>
    Public Class CancelPropertyNotificationEventArgs
        Inherits PropertyNotificationEventArgs

        Public Sub New(propertyName As String, oldValue As Object, newValue As Object)
            MyBase.New(propertyName, oldValue, newValue)
        End Sub

        Public Property Cancel As Boolean
    End Class

    ''' <summary>An object that tells of its property changes before (PropertyChanging) and after they are made.</summary>
    Public Interface INotifyPropertyChangedNotification
        Inherits INotifyPropertyChanged

        Delegate Sub PropertyChangingEventHandler(sender As Object, ByRef e As CancelPropertyNotificationEventArgs)

        Event PropertyChanging As PropertyChangingEventHandler
    End Interface

End Namespace
