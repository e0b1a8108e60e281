Imports System.Collections.Generic
Imports System.Globalization
Imports UU_IO.DXF.Exceptions

Namespace UU_IO.DXF
Public MustInherit Class DXFObject

#Region "Constants"

    Public Const KEY_WORD_GROUP_CODE As Integer = 0

    Public Const SECTION_START_NAME As String = "SECTION"

    Public Const SECTION_END_NAME As String = "ENDSEC"

    ''' <summary>
    ''' string group code
    ''' </summary>
    Public Const STRING_GROUP_CODE As Integer = 2

    Public Const TABLE_START_NAME As String = "TABLE"
    Public Const TABLE_END_NAME As String = "ENDTAB"

    Public Const LAYER_START_NAME As String = "LAYER"

    Public Const BLOCK_START_NAME As String = "BLOCK"
    Public Const BLOCK_END_NAME As String = "ENDBLK"

    ''' <summary>
    ''' included in entity definition
    ''' </summary>
    Public Const ENTITIES_SECTION_NAME As String = "ENTITIES"

    ''' <summary>
    ''' layer group code
    ''' </summary>
    Public Const LAYER_GROUP_CODE As Integer = 8

    ''' <summary>
    ''' group code of subclass data which names the category of commands in the file
    ''' </summary>
    Public Const SUBCLASS_GROUP_CODE As Integer = 100

#End Region
    
#Region "Properties"

    Public Property Name As String
    Public Property Contents() As List(Of Tuple(Of Integer, String))
    Public Property Subclass As String

#End Region

#Region "Methods"

    ''' <summary>
    ''' Parses with the invariant culture, so "1.5" reads the same on every machine locale and "1,5"
    ''' fails. NumberStyles.Float allows a sign, an exponent such as "1.5E+03" and surrounding
    ''' spaces, but no thousands separator. Bad text throws DXFParsingException rather than yielding
    ''' 0.
    ''' </summary>
    Protected Function StringToDouble(ByVal value As String) As Double
        Dim number As Double
        Dim culture As CultureInfo = CultureInfo.InvariantCulture
        If Double.TryParse(value, NumberStyles.Float, culture, number) Then
            Return number
        Else
            Throw New DXF.Exceptions.DXFParsingException(String.Format("Error parsing floating point number {0}. Text is not a floating point value.", value))
        End If
    End Function

    ''' <summary>
    ''' NumberStyles.Integer allows only a sign and surrounding spaces. "3.0" or a value outside the
    ''' Int32 range throws DXFParsingException.
    ''' </summary>
    Protected Function StringToInteger(ByVal value As String) As Integer
        Dim number As Integer
        Dim culture As CultureInfo = CultureInfo.InvariantCulture
        If Integer.TryParse(value, NumberStyles.Integer, culture, number) Then
            Return number
        Else
            Throw New DXF.Exceptions.DXFParsingException(String.Format("Error parsing integer number {0}. Text is not a whole number.", value))
        End If
    End Function

#End Region

#Region "Shared members"

    ''' <summary>
    ''' A null token gives False rather than throwing.
    ''' </summary>
    Public Shared Function IsGroupCodeAndValue(ByVal group_code As Integer, ByVal value As String, ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
        If token Is Nothing Then
            Return False
        Else
            Dim result As Boolean = IsGroupCodeAndValue(group_code, token.GroupCode, value, token.Value)
            Return result
        End If
    End Function

    ''' <summary>
    ''' Both the group code and the value must match. String.Compare is case-sensitive here, so
    ''' "section" does not match "SECTION".
    ''' </summary>
    Public Shared Function IsGroupCodeAndValue(ByVal group_code As Integer, ByVal group_code_to_test As Integer, ByVal value As String, ByVal value_to_test As String) As Boolean
        Return group_code_to_test = group_code AndAlso String.Compare(value, value_to_test) = 0
    End Function

#End Region

End Class
End Namespace
