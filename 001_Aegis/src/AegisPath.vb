' Extends a CAD linear path with an id, source file, import date, group name, visibility, report
' style and descriptive tags, and raises a property-change notification only when a setter
' actually changes a value. Persistence is layered: the base class reads or writes its own data
' first, then this class adds a versioned block, so ReadFromStreamCore and WriteToStream must keep
' the same field order. Transform and Clone both build new instances through the constructors
' instead of mutating this one.
Imports System.IO
Imports Serilog
Imports UU_CAD
Imports UUBase
Imports calmeZo.Aegis.UI.Interfaces
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary

Partial Public Class AegisPath
    Inherits CADLinearPath

    Implements IGroupable


    ''' <summary>
    ''' The import date is stamped with the current local time, and the tag list starts empty.
    ''' </summary>
    Public Sub New(ByVal points As ICollection(Of UUBase.Common.Math.Geometry.Point3), ByVal color As Color, ByVal id As String, ByVal SourceFile As String)
        MyBase.New(points, color)
        m_id = id
        m_importDate = DateTime.Now
        m_sourceFile = SourceFile
        m_descriptiveTags = New List(Of String)

    End Sub

    ''' <summary>A path with every field given (Clone, ring-set creation).</summary>
    Public Sub New(ByVal points As ICollection(Of UUBase.Common.Math.Geometry.Point3), ByVal color As Color, ByVal id As String, ByVal SourceFile As String, ByVal importDate As Date, ByVal groupName As String, ByVal visible As Boolean, ByVal reportStyle As UUBase.Common.ObjectStyles.LineStyle2, ByVal descriptiveTags As List(Of String))
        ' The four-argument constructor runs first and sets the date to Now and an empty tag list,
        ' and the lines below then overwrite them. The caller's tag list is stored as given, not
        ' copied.
        Me.New(points, color, id, SourceFile)
        m_importDate = importDate
        m_groupName = groupName
        _visible = visible
        _reportStyle = reportStyle
        m_descriptiveTags = descriptiveTags
    End Sub

    ''' <summary>Reads a path written by WriteToStream: the CAD path, then this class's versioned block.</summary>
    Public Sub New(ByVal inputStream As Stream)
        ' The base class consumes its part of the stream first, so the versioned block read next
        ' starts exactly where the base data ends.
        MyBase.New(inputStream)
        ReadFromStreamCore(inputStream)
    End Sub

    Public Const PI_POINT_COUNT As String = "PointCount"
    Public Const PI_LENGTH As String = "length"
    Private m_id As String
    Public Const ID_PROPERTY_IDENTIFIER As String = "Id"
    Public Property Id As String
        Get
            Return m_id
        End Get
        Set(ByVal value As String)
            ' String.Equals compares ordinally, so a change of case alone still counts as a change
            ' and raises the notification.
            If Not String.Equals(m_id, value) Then
                m_id = value

                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    Private m_sourceFile As String
    Public Const SOURCE_FILE_PROPERTY_IDENTIFIER As String = "SourceFile"
    Public ReadOnly Property SourceFile As String
        Get
            Return m_sourceFile
        End Get
    End Property

    Private m_importDate As Date
    Public Const IMPORT_DATE_PROPERTY_IDENTIFIER As String = "ImportDate"
    Public ReadOnly Property ImportDate As Date
        Get
            Return m_importDate
        End Get
    End Property

    Private m_groupName As String = String.Empty
    Public Const PI_GROUP_NAME As String = "GroupName"
    Public Property GroupName As String Implements IGroupable.GroupName
        Get
            Return m_groupName
        End Get
        Set(value As String)
            If Not String.Equals(value, m_groupName) Then
                m_groupName = value

                OnPropertyChanged(PI_GROUP_NAME)
            End If
        End Set
    End Property

    Protected _reportStyle As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2 With {.Color = Color.Black, .DashStyle = Drawing2D.DashStyle.Solid, .Thickness = 1}
    Public Const PI_REPORT_STYLE As String = "ReportStyle"
    Public Property ReportStyle As UUBase.Common.ObjectStyles.LineStyle2
        Get
            ' If the style was set to Nothing, the getter recreates the default (black, solid,
            ' thickness 1), so readers never get Nothing.
            If _reportStyle Is Nothing Then _reportStyle = New UUBase.Common.ObjectStyles.LineStyle2 With {.Color = Color.Black, .DashStyle = Drawing2D.DashStyle.Solid, .Thickness = 1}
            Return _reportStyle
        End Get
        Set(value As UUBase.Common.ObjectStyles.LineStyle2)
            ' This is a reference comparison: assigning a distinct but identical style object
            ' still raises the notification.
            If Not _reportStyle Is value Then
                _reportStyle = value
                OnPropertyChanged(PI_REPORT_STYLE)
            End If
        End Set
    End Property

    Private m_descriptiveTags As List(Of String) = New List(Of String)()
    Public Const PI_DESCRIPTIVE_TAGS As String = "DescriptiveTags"
    Public Property DescriptiveTags As List(Of String)
        Get
            Return m_descriptiveTags
        End Get
        Set(ByVal value As List(Of String))
            ' This is also a reference comparison, so adding or removing items in the existing
            ' list raises no notification.
            If m_descriptiveTags IsNot value Then
                m_descriptiveTags = value

                OnPropertyChanged(PI_DESCRIPTIVE_TAGS)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Only the color, id, source file and group name carry over. The import date becomes Now, and
    ''' visibility, report style and tags take their defaults.
    ''' </summary>
    Public Function transform(ByVal transformation(,) As Double) As AegisPath
        Dim tp As List(Of UUBase.Common.Math.Geometry.Point3) = New List(Of UUBase.Common.Math.Geometry.Point3)()
        For Each pt As UUBase.Common.Math.Geometry.Point3 In Points
            tp.Add(UUBase.Common.Math.Geometry.Point3Extensions.transform(pt, transformation))
        Next
        Return New AegisPath(tp, color, m_id, m_sourceFile) With {.GroupName = m_groupName}
    End Function


    ''' <summary>
    ''' Maps a key passed to RetrieveValueFromSparseDictionary to the format version of this class's
    ''' block; key 71 gives format 4 and key 81 gives format 5.
    ''' </summary>
    Private ReadOnly m_formatVersions As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)() From {
        {71, 4},
        {81, 5}
    }

    Private Sub ReadFromStreamCore(ByVal inputStream As Stream)
        Dim br = New BinaryReader(inputStream)
        Dim version = br.ReadInt32()
        ' GetType returns the runtime type even when called through MyBase, so the name passed is
        ' that of the actual object.
        VersionHelpers.CheckVersion(DictionaryHelpers.RetrieveValueFromSparseDictionary(m_formatVersions, 1000), version, MyBase.GetType().Name)
        m_id = br.ReadString()
        m_sourceFile = br.ReadString()
        ' The date is stored as a round-trip "o" string in UTC and is converted back to local time
        ' here. An unparsable string falls back to the current time, and any other exception
        ' propagates.
        Dim dateString As String = br.ReadString()

        Try
            Dim dt = DateTime.ParseExact(dateString, "o", Globalization.CultureInfo.InvariantCulture)
            Dim local = dt.ToLocalTime
            m_importDate = local
        Catch ex As System.FormatException
            m_importDate = DateTime.Now
        Catch e As Exception
            Throw

        End Try

        ' Each later field is read only from formats that wrote it. For example, a format-3 block
        ' leaves the group name as read, takes visibility from the stream, and keeps the default
        ' report style and an empty tag list.
        If version >= 2 Then m_groupName = br.ReadString
        If version >= 3 Then _visible = br.ReadBoolean
        If version >= 4 Then _reportStyle = UUBase.Common.Serialization.BinaryReaderExtensions.ReadLineStyle(br)
        If version >= 5 Then
            Dim descriptiveTagsCount = br.ReadInt32()
            m_descriptiveTags = New List(Of String)()
            For i As Integer = 0 To descriptiveTagsCount - 1
                m_descriptiveTags.Add(br.ReadString())
            Next
        End If
    End Sub


    ''' <summary>
    ''' Because this method shadows the base method rather than overriding it, a call made through a
    ''' CADLinearPath reference runs only the base writer and omits this block.
    ''' </summary>
    Public Shadows Sub WriteToStream(ByVal outputStream As Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim bw = New BinaryWriter(outputStream)
        Dim version As Integer
        Try
            ' Any failure to map the requested release to a format is reported as
            ' VersionToWriteNotSupportedException.
            version = DictionaryHelpers.RetrieveValueFromSparseDictionary(Me.m_formatVersions, CInt(saveAsReleaseVersion))
        Catch
            Throw New VersionToWriteNotSupportedException(Me)
        End Try

        bw.Write(version)
        ' Nothing strings are written as empty strings, because BinaryWriter rejects Nothing. A
        ' Nothing id therefore reads back as an empty string.
        bw.Write(If(m_id Is Nothing, String.Empty, m_id))
        bw.Write(If(m_sourceFile Is Nothing, String.Empty, m_sourceFile))
        bw.Write(m_importDate.ToUniversalTime.ToString("o", Globalization.CultureInfo.InvariantCulture))
        bw.Write(If(m_groupName Is Nothing, String.Empty, m_groupName))
        ' Group, visibility and style are written unconditionally, which matches the reader only
        ' for formats 4 and above.
        bw.Write(_visible)
        UUBase.Common.Serialization.BinaryWriterExtensions.Write(bw, If(_reportStyle Is Nothing, New UUBase.Common.ObjectStyles.LineStyle2, _reportStyle))
        If version >= 5 Then
            ' A count prefix followed by the strings; a Nothing list is written as 0 and reads
            ' back as an empty list.
            bw.Write(If(m_descriptiveTags Is Nothing, 0, m_descriptiveTags.Count))
            If m_descriptiveTags IsNot Nothing Then
                For Each tag As String In m_descriptiveTags
                    bw.Write(tag)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Equality takes into account only the id, the points in order and the tags in order. Color,
    ''' source file, date, group, visibility and style are ignored.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If TypeOf obj Is AegisPath Then
            Dim other = DirectCast(obj, AegisPath)
            If String.Compare(Me.Id, other.Id) <> 0 Then
                Return False
            End If
            If points.Count <> other.points.Count Then
                Return False
            End If

            For i As Integer = 0 To points.Count - 1
                If points(i) <> other.points(i) Then
                    Return False
                End If
            Next

            If DescriptiveTags.Count <> other.DescriptiveTags.Count Then
                Return False
            End If

            If Not DescriptiveTags.SequenceEqual(other.DescriptiveTags) Then
                Return False
            End If

            Return True
        Else
            Return False
        End If
    End Function

    Public Shadows Function Clone() As AegisPath
        ' Points, tags and the report style are copied, so changing the clone leaves this path
        ' unchanged. The import date is kept rather than restamped.
        Return New AegisPath(points.Select(Function(pt) UUBase.Common.Math.Geometry.Point3Extensions.Clone(pt)).ToList(), color, Me.Id, Me.SourceFile, Me.ImportDate, Me.GroupName, Me.Visible, ReportStyle.Clone, DescriptiveTags.Select(Function(t) String.Copy(t)).ToList)
    End Function
End Class
