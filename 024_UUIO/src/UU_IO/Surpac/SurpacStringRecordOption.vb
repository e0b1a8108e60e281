' Holds a named string-record option: a string number plus an ordered list of D values, kept in a
' versioned binary layout. Write emits a version integer, the name, the string number, a value
' count and each value. Read takes the same sequence from the stream's current position, and the
' stream constructor hands off to Read. Clone writes into a memory stream, rewinds, and reads back
' a fresh instance, so the copy owns its own list.
Imports System.ComponentModel
Imports System.IO
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Core.Interfaces

Namespace UU_IO.Surpac

    ''' <summary>
    ''' Contains information about Surpac String Record Number Options
    ''' </summary>
    <LicenseProvider(GetType(FreeLicenseProvider))>
    Partial Public Class SurpacStringRecordOption
        Implements ICloneable, IStreamable

        Shared Sub New()
            ' Runs once, before the type is first used, asking the license manager to validate
            ' this class against its declared provider; if the check fails, the type cannot be
            ' used.
            LicenseManager.Validate(GetType(SurpacStringRecordOption))
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="name"></param>
        ''' <param name="string_number"></param>
        ''' <param name="d_values"></param>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' An option read from a stream that Write filled.
        ''' </summary>
        Public Sub New(input_stream As Stream)
            ' Reads from the stream's current position, so the stream must sit at the start of
            ' data that Write produced.
            Me.Read(input_stream)
        End Sub

        Public Sub New(name As String, string_number As Integer, d_values As List(Of String))
            Me.New()

            Me.Name = name
            Me.StringNumber = string_number
            Me.DValues = d_values
        End Sub

#Region " Properties "
        Public Property Name As String
        Public Property StringNumber As Integer
        Public Property DValues As List(Of String)

        ''' <summary>
        ''' Finds Index of Value in DValues
        ''' </summary>
        ''' <param name="value"></param>
        ''' <returns>returns -1 if index not found</returns>
        Public Function FindIndex(value As String) As Integer
            'Insanity checks
            If String.IsNullOrEmpty(value) Then Return -1
            If DValues Is Nothing OrElse DValues.Count = 0 Then
                Return -1
            End If

            ' Gives the first position when a value occurs more than once; matching is
            ' case-sensitive, e.g. "B" in {A, b, B, B} gives 2.
            If DValues.Contains(value) Then
                Return DValues.IndexOf(value)
            Else
                Return -1
            End If
        End Function
#End Region

#Region "IStreamable"
        Private c_kversion As Integer = 1

        Public Sub Read(inputStream As Stream) Implements IStreamable.Read
            Dim DVJ As Integer ' disk version junk
            Dim reader As BinaryReader = New BinaryReader(inputStream)
            Dim record_count As Integer = 0
            Dim current_record As Integer = 0
            Dim value As String

            DVJ = reader.ReadInt32() ' disk version junk

            VersionHelpers.CheckVersion(c_kversion, DVJ, Me.GetType.Name)

            ' The list is replaced before parsing, so a read always leaves a fresh list. It is
            ' empty when the stored count is zero or the version is below 1, and in that case Name
            ' and StringNumber keep their current values.
            Me.DValues = New List(Of String)

            If DVJ >= 1 Then
                Me.Name = reader.ReadString()
                Me.StringNumber = reader.ReadInt32()
                record_count = reader.ReadInt32()
                current_record = 1

                ' One-based counter: a stored count of 3 reads exactly three length-prefixed
                ' strings, and a count of zero or less reads none.
                While current_record <= record_count
                    value = reader.ReadString()
                    Me.DValues.Add(value)
                    current_record += 1
                End While
            End If
        End Sub

        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IStreamable.Write
            Dim writer As BinaryWriter

            writer = New BinaryWriter(outputStream)

            writer.Write(c_kversion)
            writer.Write(Me.Name)
            writer.Write(Me.StringNumber)

            ' Nothing and an empty list are both stored as count 0, so after a round trip either
            ' one comes back as an empty list.
            If Me.DValues IsNot Nothing AndAlso Me.DValues.Count > 0 Then
                writer.Write(Me.DValues.Count)
                For Each Value As String In Me.DValues
                    writer.Write(Value)
                Next
            Else
                writer.Write(0)
            End If

            ' Flushes buffered bytes but does not dispose the writer, so the caller's stream stays
            ' open; Clone relies on this to rewind and read it.
            writer.Flush()
        End Sub
#End Region

#Region "ICloneable"
        Public Function CloneImplementation() As Object Implements ICloneable.Clone
            Return Me.Clone
        End Function

        Public Function Clone() As SurpacStringRecordOption
            Dim output_stream As MemoryStream

            output_stream = New MemoryStream()
            Me.Write(output_stream, calmeZo.Aegis.Base.Version.MostRecent)
            ' Rewinds so the new instance's Read starts at the version integer just written.
            output_stream.Seek(0, SeekOrigin.Begin)
            Clone = New SurpacStringRecordOption(output_stream)
        End Function
#End Region

    End Class
End Namespace
