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

    ''' <summary>
    ''' Reads the table that starts at the reader's current token, with its layer entries, up to
    ''' the group code 0 after its ENDTAB.
    ''' </summary>
    Public Sub New(ByVal reader As DXFTokenReader)
        MyBase.New(reader)
        Me.Layers = New System.Collections.Generic.List(Of DXFLayer)
        Do Until IsTableEnd(reader.CurrentToken)
            If reader.CurrentToken Is Nothing Then
                Throw New Exceptions.DXFEndOfFileException(String.Format("The file ended inside table {0}.", Me.Name))
            ElseIf DXFLayer.IsLayerStart(reader.CurrentToken) Then
                Me.Layers.Add(New DXFLayer(reader))
            Else
                SkipObject(reader)
            End If
        Loop
        SkipObject(reader)
    End Sub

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
