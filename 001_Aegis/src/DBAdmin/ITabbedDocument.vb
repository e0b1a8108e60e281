Namespace DBAdmin
    ''' <summary>
    ''' An editor form that the database window shows as a document tab: the item it shows, the
    ''' grid of the navigation bar it was opened from, and the text of its tab.
    ''' </summary>
    Public Interface ITabbedDocument
        ReadOnly Property AllowMultipleInstances As Boolean
        Property DisplayItem As Object
        Property GridControl As Stroma.Grid.GridControl
        Property DocumentTabName As String
    End Interface
End Namespace
