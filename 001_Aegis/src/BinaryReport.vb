' Stores a Report as a compressed byte block under a name, and moves that block to and from a
' binary stream. Constructing or renaming serializes the Report at the most recent version and
' compresses it, and RehydrateReport decompresses and parses it back. Read and Write share one
' layout: an Int32 format version, the name, an Int32 byte count and then the bytes. The shared
' helpers convert lists between the two forms and place a wrapped report into a collection.
Imports System.Collections.ObjectModel
Imports System.IO
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Helpers
Imports Version = calmeZo.Aegis.Base.Version

Public Partial Class BinaryReport
    Inherits ObservableCollection(Of BinaryReport)
    Implements UUBase.Common.Core.Interfaces.IStreamable

#Region "Properties"
    Public ReadOnly Property Name As String
    Public ReadOnly Property Binary As Byte()

#End Region

#Region "Constructors"

    ''' <summary>The report kept compressed under its name.</summary>
    Public Sub New(report As Report)
        ' The report's ID becomes the name, so Name and the ID inside the block start out equal.
        _Name = report.ID
        _Binary = ZipHelper.Compress(report.ToArray(calmeZo.Aegis.Base.Version.MostRecent))
    End Sub

    ''' <summary>The binary report read from the stream (see Read).</summary>
    Public Sub New(inputStream As IO.Stream)
        Read(inputStream)
    End Sub

#End Region

#Region "Methods"
    Public Function RehydrateReport() As Report
        ' Binary holds the compressed serialization. It is decompressed whole into memory before
        ' Report parses it, and each call returns a new Report.
        Using memoryStream As New MemoryStream(ZipHelper.Decompress(Binary))
            Return New Report(memoryStream)
        End Using
    End Function

    Public Sub RenameReport(newName As String)
        ' A null or empty name leaves both Name and the stored bytes untouched.
        If String.IsNullOrEmpty(newName) Then
            Exit Sub
        End If

        Dim report As Report = RehydrateReport()

        Using report
            _Name = newName

            ' The ID inside the serialized report is changed too, and the block is recompressed at
            ' the most recent version, which keeps it in step with Name.
            report.ID = newName

            Me._Binary = ZipHelper.Compress(report.ToArray(calmeZo.Aegis.Base.Version.MostRecent))
        End Using
    End Sub
#End Region

#Region "IStreamable"
    Private Const _internalVersion As Integer = 1

    Public Sub Read(inputStream As IO.Stream) Implements UUBase.Common.Core.Interfaces.IStreamable.Read
        Dim storedVersion As Integer
        Dim reader As New BinaryReader(inputStream)
        storedVersion = reader.ReadInt32
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_internalVersion, storedVersion, "version")

        ' Fields are read in the order Write emits them: the name as a length-prefixed string,
        ' then an Int32 count, then that many bytes.
        If storedVersion >= 1 Then
            _Name = reader.ReadString
            Dim binaryLength As Integer = reader.ReadInt32
            ' ReadBytes returns fewer bytes than the count if the stream ends early.
            _Binary = reader.ReadBytes(binaryLength)
        End If
    End Sub

    Public Sub Write(outputStream As IO.Stream, saveAsReleaseVersion As Version) Implements UUBase.Common.Core.Interfaces.IStreamable.Write
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(_internalVersion)

        ' The block is written with its actual length, so Read later takes exactly these bytes
        ' back.
        Dim binaryToWrite As Byte() = Me.Binary
        ' Only older targets are rebuilt: the block is decompressed and reserialized in that
        ' release's layout. At calmeZo.Aegis.Base.Version.MostRecent the stored bytes go out unchanged.
        If saveAsReleaseVersion < calmeZo.Aegis.Base.Version.MostRecent Then
            Using reportToWrite As Report = Me.RehydrateReport
                binaryToWrite = ZipHelper.Compress(reportToWrite.ToArray(saveAsReleaseVersion))
            End Using
        End If

        writer.Write(Me.Name)
        writer.Write(binaryToWrite.Length)
        writer.Write(binaryToWrite)
    End Sub
#End Region

#Region "IEquatable"
    Public Overloads Function Equals(other As BinaryReport) As Boolean
        If other Is Nothing Then
            Return False
        End If

        If Object.ReferenceEquals(Me, other) Then
            Return True
        Else
            ' Names match ignoring case, so "Sales" and "SALES" with identical bytes compare
            ' equal. The byte comparison runs only after the names match.
            If String.Compare(Me.Name, other.Name, True) <> 0 Then
                Return False
            Else
                If Me.Binary.SequenceEqual(other.Binary) Then
                    Return True
                End If
            End If
        End If

        Return False
    End Function
#End Region

#Region "Equality"
    Public Overrides Function Equals(obj As Object) As Boolean
        If Object.ReferenceEquals(Me, obj) Then
            Return True
        End If

        ' An exact type check makes a derived instance unequal to a base one, even when both hold
        ' the same data.
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType() Then
            Return False
        End If

        Return Equals(CType(obj, BinaryReport))
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return HashCodes.CreateHashCode()
    End Function
#End Region

#Region "Static Helpers"
    Public Shared Function ConvertReportsToBinaryReports(reports As IList(Of Report)) As ObservableCollection(Of BinaryReport)
        If reports Is Nothing OrElse reports.Count = 0 Then
            ' Null or empty input yields Nothing here, whereas ConvertBinaryReportsToReports
            ' returns an empty list in the same case.
            Return Nothing
        End If

        Dim selections As New ObservableCollection(Of BinaryReport)
        For Each report In reports
            selections.Add(New BinaryReport(report))
        Next

        Return selections
    End Function

    Public Shared Function ConvertBinaryReportsToReports(binaryReports As IList(Of BinaryReport)) As IList(Of Report)
        If binaryReports Is Nothing OrElse binaryReports.Count = 0 Then
            Return New List(Of Report)
        End If

        Dim reports As New List(Of Report)
        For Each binReport In binaryReports
            reports.Add(binReport.RehydrateReport)
        Next

        Return reports
    End Function

    Public Shared Sub UpdateReportInCollection(newReport As BinaryReport, oldReport As BinaryReport, binaryReports As IList(Of BinaryReport))
        If binaryReports Is Nothing OrElse newReport Is Nothing Then
            Return
        End If

        ' IndexOf finds the old entry through Equals, so a different instance with the same name
        ' and bytes also matches. For [A, B, C] with B as the old report, index 1 gives [A, new,
        ' C]. A null or missing oldReport makes the new report be appended instead.
        Dim index As Integer = If(oldReport IsNot Nothing, binaryReports.IndexOf(oldReport), -1)

        If index >= 0 Then
            binaryReports.Remove(oldReport)
            binaryReports.Insert(index, newReport)
        Else
            binaryReports.Add(newReport)
        End If
    End Sub
#End Region

    Public Shared Function ApplyReportTemplate(reportTemplate As Report, reportParent As UIInterfaces.IBinaryReportsCollection) As BinaryReport
        If reportTemplate IsNot Nothing Then
            ' Without a template or a target collection, nothing is created and Nothing is
            ' returned. Otherwise the new wrapper is appended to the parent's collection and also
            ' returned.
            If reportParent IsNot Nothing AndAlso reportParent.BinaryReports IsNot Nothing Then
                Dim report As New BinaryReport(reportTemplate)
                reportParent.BinaryReports.Add(report)
                Return report
            End If
        End If

        Return Nothing
    End Function
End Class
