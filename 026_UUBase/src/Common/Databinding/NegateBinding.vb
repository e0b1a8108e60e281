Namespace Common.Databinding

    ''' <summary>
    ''' A binding of a Boolean property to the opposite of a Boolean of its data source, both ways.
    ''' </summary>
    Public Class NegateBinding
        Inherits Binding

        Public Sub New(propertyName As String, dataSource As Object, dataMember As String)
            MyBase.New(propertyName, dataSource, dataMember)
        End Sub

        Protected Overrides Sub OnFormat(cevent As ConvertEventArgs)
            MyBase.OnFormat(cevent)
            If TypeOf cevent.Value Is Boolean Then cevent.Value = Not CBool(cevent.Value)
        End Sub

        Protected Overrides Sub OnParse(cevent As ConvertEventArgs)
            MyBase.OnParse(cevent)
            If TypeOf cevent.Value Is Boolean Then cevent.Value = Not CBool(cevent.Value)
        End Sub

    End Class

End Namespace
