Namespace DBAdmin
    ''' <summary>
    ''' The licence keys the forms hand to their DotNetBar components. None is held: the value is
    ''' the placeholder the designers set.
    ''' </summary>
    Public NotInheritable Class LicensingConstants
        Private Sub New()
        End Sub

        Public NotInheritable Class UU_TOOLTIP
            Private Sub New()
            End Sub
            Public Const Key As String = "YOUR-LICENSE-KEY"
        End Class
    End Class
End Namespace
