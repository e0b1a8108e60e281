Imports System.IO

''' <summary>
''' Who made an item and when, and who changed it last and when (times in UTC). A new MetaData
''' is stamped as made and changed now by the current Windows user.
''' </summary>
Public Class MetaData
    Implements UUBase.Common.Core.Interfaces.IStreamable

    Private Const CURRENT_VERSION As Integer = 1

    Public Property DateCreated As Date?
    Public Property CreatedBy As String
    Public Property DateUpdated As Date?
    Public Property UpdatedBy As String

    Public Sub New()
        DateCreated = Date.UtcNow
        CreatedBy = Environment.UserName
        DateUpdated = DateCreated
        UpdatedBy = CreatedBy
    End Sub

    ''' <summary>Metadata read from a stream written by <see cref="Write"/>.</summary>
    Public Sub New(inputStream As Stream)
        Read(inputStream)
    End Sub

    ''' <summary>Stamps the item as changed now by the current Windows user.</summary>
    Public Sub Update()
        DateUpdated = Date.UtcNow
        UpdatedBy = Environment.UserName
    End Sub

    ''' <summary>The time of the last change in local time, or Nothing when unknown.</summary>
    Public Function DateUpdatedInLocalTime() As Date?
        If Not DateUpdated.HasValue Then Return Nothing
        Return DateTime.SpecifyKind(DateUpdated.Value, DateTimeKind.Utc).ToLocalTime()
    End Function

    Public Function Clone() As MetaData
        Return New MetaData() With {.DateCreated = DateCreated, .CreatedBy = CreatedBy, .DateUpdated = DateUpdated, .UpdatedBy = UpdatedBy}
    End Function

    Public Sub Read(inputStream As Stream) Implements UUBase.Common.Core.Interfaces.IStreamable.Read
        ' Not disposed: disposing the reader would close the caller's stream.
        Dim reader As New BinaryReader(inputStream)
        Dim version = reader.ReadInt32()
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(CURRENT_VERSION, version, [GetType]().Name)
        DateCreated = ReadDate(reader)
        CreatedBy = ReadText(reader)
        DateUpdated = ReadDate(reader)
        UpdatedBy = ReadText(reader)
    End Sub

    Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements UUBase.Common.Core.Interfaces.IStreamable.Write
        ' Not disposed: disposing the writer would close the caller's stream.
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(CURRENT_VERSION)
        WriteDate(writer, DateCreated)
        WriteText(writer, CreatedBy)
        WriteDate(writer, DateUpdated)
        WriteText(writer, UpdatedBy)
        writer.Flush()
    End Sub

    Private Shared Sub WriteDate(writer As BinaryWriter, value As Date?)
        writer.Write(value.HasValue)
        If value.HasValue Then writer.Write(value.Value.ToBinary())
    End Sub

    Private Shared Function ReadDate(reader As BinaryReader) As Date?
        If Not reader.ReadBoolean() Then Return Nothing
        Return DateTime.FromBinary(reader.ReadInt64())
    End Function

    Private Shared Sub WriteText(writer As BinaryWriter, value As String)
        writer.Write(value IsNot Nothing)
        If value IsNot Nothing Then writer.Write(value)
    End Sub

    Private Shared Function ReadText(reader As BinaryReader) As String
        Return If(reader.ReadBoolean(), reader.ReadString(), Nothing)
    End Function

End Class
