Imports DevComponents.DotNetBar
''' <summary>
''' Both properties start as Nothing until the caller sets them.
''' </summary>
Public Class ColumnDescriptor

    Public Sub New()
    End Sub

    ''' <summary>A column headed by text that shows the named property of each row.</summary>
    Public Sub New(text As String, propertyIdentifier As String)
        Me.Text = text
        Me.Property_Identifier = propertyIdentifier
    End Sub

    Public Property Text As String
    Public Property Property_Identifier As String
End Class
