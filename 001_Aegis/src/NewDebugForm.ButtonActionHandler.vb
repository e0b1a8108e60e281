Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Events"
    'delegate
    Public Delegate Sub ButtonActionHandler(sender As Object, e As EventArgs)

#End Region

End Class
