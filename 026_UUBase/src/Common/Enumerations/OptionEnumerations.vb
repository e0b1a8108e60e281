Namespace Common.Enumerations

    ''' <summary>The choices an option offers where it is a plain yes or no.</summary>
    Public NotInheritable Class OptionEnumerations

        Public Enum YesNoOptions
            Yes
            No
        End Enum

        Private Sub New()
        End Sub

    End Class

End Namespace
