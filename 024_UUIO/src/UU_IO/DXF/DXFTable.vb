Namespace UU_IO.DXF
''' <summary>
''' A table section read from a DXF file. The shared helpers test a single token, so they can be
''' called before any table object exists.
''' </summary>
Public Class DXFTable
    Inherits DXFObject

    ''' <summary>
    ''' This property has no initial value, so it stays Nothing until assigned; a caller must set a
    ''' list before adding layers.
    ''' </summary>
    Public Property Layers As System.Collections.Generic.List(Of DXFLayer)

#Region "functions"

    Public Shared Function IsTableStart(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean

        ' Group code 0 with value TABLE opens a table section.
        Return IsGroupCodeAndValue(0, "TABLE", token)

    End Function

    Public Shared Function IsTableEnd(ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean

        ' Group code 0 with value ENDTAB closes the table.
        Return IsGroupCodeAndValue(0, "ENDTAB", token)

    End Function

#End Region

End Class
End Namespace
