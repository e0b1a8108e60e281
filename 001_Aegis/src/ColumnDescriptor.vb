Imports DevComponents.DotNetBar
''' <summary>
''' Both properties start as Nothing until the caller sets them.
''' </summary>
Public Class ColumnDescriptor
    Public Property Text As String
    Public Property Property_Identifier As String
End Class
