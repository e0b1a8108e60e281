Namespace Common.Misc
    ''' <summary>
    ''' The project file the session opened last: a project read back from bytes (LoadFromByteArray)
    ''' takes its name and folder from it.
    ''' </summary>
    Public NotInheritable Class Paths

        Private Sub New()
        End Sub

        Public Shared Property Last_Opened_Project_file_name As String = String.Empty

    End Class
End Namespace
