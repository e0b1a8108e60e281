Namespace Common

    ''' <summary>
    ''' The names of properties that the mine's locations and contacts share, for the data
    ''' bindings and grid columns that name them.
    ''' </summary>
    Public Module PropertyIdentifiers
        Public Const PI_NAME As String = "Name"
        Public Const PI_STOPE As String = "Stope"
        Public Const PI_COMMON_TITLE As String = "Title"
    End Module

End Namespace
