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

#Region "Constructors"

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Reads the object that starts at the reader's current token (group code 0): its group codes
    ''' and values up to the next group code 0, where the reader is left. The name is the first
    ''' value under group code 2, else the keyword that opened the object.
    ''' </summary>
    Protected Sub New(ByVal reader As DXFTokenReader)
        Me.Name = reader.CurrentToken.Value
        Me.Contents = New List(Of Tuple(Of Integer, String))
        Dim named As Boolean = False
        Do While reader.ReadNext() AndAlso reader.CurrentToken.GroupCode <> KEY_WORD_GROUP_CODE
            Dim token As DXFTokenReader.DXFCurrentToken = reader.CurrentToken
            Me.Contents.Add(Tuple.Create(token.GroupCode, token.Value))
            If token.GroupCode = STRING_GROUP_CODE AndAlso Not named Then
                Me.Name = token.Value
                named = True
            ElseIf token.GroupCode = SUBCLASS_GROUP_CODE Then
                Me.Subclass = token.Value
            End If
        Loop
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Skips the object that starts at the reader's current token, leaving the reader at the next
    ''' group code 0.
    ''' </summary>
    Protected Shared Sub SkipObject(ByVal reader As DXFTokenReader)
        Do While reader.ReadNext() AndAlso reader.CurrentToken.GroupCode <> KEY_WORD_GROUP_CODE
        Loop
    End Sub

    ''' <summary>
    ''' The point read under an X group code and the Y and Z codes 10 and 20 above it, in file
    ''' units; Nothing when the object holds no X value under that code.
    ''' </summary>
    Protected Function PointAt(ByVal x_group_code As Integer, ByVal layer As String) As Geometry.Point3D
        Dim point As Geometry.Point3D = Nothing
        For Each pair As Tuple(Of Integer, String) In Me.Contents
            If pair.Item1 = x_group_code Then
                point = New Geometry.Point3D(layer) With {.X = StringToDouble(pair.Item2)}
            ElseIf point IsNot Nothing AndAlso pair.Item1 = x_group_code + 10 Then
                point.Y = StringToDouble(pair.Item2)
            ElseIf point IsNot Nothing AndAlso pair.Item1 = x_group_code + 20 Then
                point.Z = StringToDouble(pair.Item2)
            End If
        Next
        Return point
    End Function

    ''' <summary>
    ''' The last value read under a group code, or Nothing.
    ''' </summary>
    Protected Function ValueOf(ByVal group_code As Integer) As String
        Dim result As String = Nothing
        For Each pair As Tuple(Of Integer, String) In Me.Contents
            If pair.Item1 = group_code Then result = pair.Item2
        Next
        Return result
    End Function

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

    Public Enum GROUP_CODE As Integer
        KEY_WORD = 0
    End Enum

    ''' <summary>
    ''' A null token gives False rather than throwing.
    ''' </summary>
    Public Shared Function IsGroupCodeAndValue(ByVal group_code As Integer, ByVal value As String, ByVal token As DXFTokenReader.DXFCurrentToken) As Boolean
        If token Is Nothing Then
            Return False
        Else
            Return IsGroupCodeAndValue(group_code, token.GroupCode, value, token.Value)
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
