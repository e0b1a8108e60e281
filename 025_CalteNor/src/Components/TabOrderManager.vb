Namespace Components
    ''' <summary>
    ''' Sets the tab order of a container's controls from where they stand: across the rows first
    ''' (top to bottom, then left to right) or down the columns first; containers are ordered the
    ''' same way inside.
    ''' </summary>
    Public Class TabOrderManager

        Public Enum TabScheme
            None
            AcrossFirst
            DownFirst
        End Enum

        Private ReadOnly _container As Control

        Public Sub New(ByVal container As Control)
            _container = container
        End Sub

        Public Sub SetTabOrder(ByVal scheme As TabScheme)
            If scheme = TabScheme.None OrElse _container Is Nothing Then Return
            SetTabOrder(_container, scheme)
        End Sub

        Private Shared Sub SetTabOrder(ByVal container As Control, ByVal scheme As TabScheme)
            Dim controls As List(Of Control) = container.Controls.Cast(Of Control)().ToList()
            If scheme = TabScheme.AcrossFirst Then
                controls = controls.OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left).ToList()
            Else
                controls = controls.OrderBy(Function(c) c.Left).ThenBy(Function(c) c.Top).ToList()
            End If
            For i As Integer = 0 To controls.Count - 1
                controls(i).TabIndex = i
                If controls(i).HasChildren Then SetTabOrder(controls(i), scheme)
            Next
        End Sub

    End Class
End Namespace
