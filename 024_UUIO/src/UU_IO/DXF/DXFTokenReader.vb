' Reads DXF text as pairs of lines, a group-code line followed by a value line, and turns each
' pair into a nested DXFCurrentToken holding the parsed integer code and the trimmed value. The
' reader is built either from a path, which it opens itself, or from a stream it is handed.
' Callers loop on ReadNext until it returns False and read CurrentToken after each True. Dispose
' closes the reader and the stream, including a stream passed in by the caller.
Imports System.IO
Imports UU_IO.DXF.Exceptions

Namespace UU_IO.DXF
    Partial Public Class DXFTokenReader
        Implements IDisposable

        Private fileName As String
        Private stream As Stream
        Private reader As StreamReader

        ''' <summary>
        ''' Group code of a comment line; a written file opens with one.
        ''' </summary>
        Public Const DXF_SECTION_INDICATOR As String = "999"

        ''' <summary>
        ''' Group code 0 carries the text that opens an entity, table entry or section.
        ''' </summary>
        Public Enum DXFGroupCodes As Integer
            Type_Text = 0
        End Enum

        Public Sub New(ByVal fileName As String)
            Me.fileName = fileName
            ' The file is opened at once, and the stream belongs to this instance until Dispose
            ' closes it.
            Me.stream = File.OpenRead(fileName)
        End Sub

        Public Sub New(ByVal stream As Stream)
            Me.stream = stream
        End Sub

#Region "Events"

        Public Event ReportProgress(ByVal progressPercentage As Integer)

#End Region

#Region "Properties"

        Public Property CurrentToken() As DXFCurrentToken

#End Region

#Region "Methods"

        Public Function ReadNext() As Boolean

            Dim result As Boolean
            Dim reader As StreamReader

            Dim code As String = Nothing
            Dim value As String = Nothing

            If Me.reader Is Nothing Then
                ' The reader is created on the first ReadNext and reused afterwards, so repeated
                ' calls continue through the same buffered text.
                Me.reader = New StreamReader(Me.stream)
            End If

            reader = Me.reader

            ' Peek returns -1 only when no data is left, so an exhausted stream clears
            ' CurrentToken and ends the caller's loop.
            If reader.Peek() > -1 Then
                code = reader.ReadLine()
                ' A group-code line with no value line after it is a broken pair, so it throws
                ' DXFParsingException instead of returning half a token.
                If (reader.Peek() = -1) Then
                    Throw New DXFParsingException(My.Resources.RESX_ErrGroupCode)
                Else
                    value = reader.ReadLine()
                    Me.CurrentToken = New DXFCurrentToken(code, value)
                End If

            Else
                Me.CurrentToken = Nothing
                result = False
                Return result
            End If

            'report progress
            RaiseEvent ReportProgress(Convert.ToInt32((Me.reader.BaseStream.Position * 100) / Me.reader.BaseStream.Length))
            result = True
            Return result
        End Function

#End Region

#Region "Dispose"

        Private disposedValue As Boolean

        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The flag makes a second Dispose do nothing, so the reader and stream are closed only
            ' once.
            If Not (Me.disposedValue) Then

                If (disposing) Then
                    If Me.reader IsNot Nothing Then
                        Me.reader.Close()
                        Me.reader.Dispose()
                    End If
                    If Me.stream IsNot Nothing Then
                        Me.stream.Close()
                        Me.stream.Dispose()
                    End If
                End If

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

        Partial Public Class DXFCurrentToken

            ''' <summary>
            ''' A group code that is not a whole number throws DXFParsingException.
            ''' </summary>
            Public Sub New(ByVal code As String, ByVal value As String)
                Dim number As Integer
                ' Trimming first removes padding and stray carriage returns, so "  8" parses as 8
                ' and "-5" is accepted with its sign. Text such as "AB" fails.
                If Not Integer.TryParse(code.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, number) Then
                    Throw New DXFParsingException(String.Format("Error parsing group code {0}. Text is not a whole number.", code))
                End If
                Me.GroupCode = number
                ' Leading and trailing spaces of the value are dropped along with line-end
                ' characters.
                Me.Value = value.Trim()
            End Sub

#Region "Properties"

            Property GroupCode() As Integer
            Property Value() As String

#End Region

        End Class

    End Class


End Namespace
