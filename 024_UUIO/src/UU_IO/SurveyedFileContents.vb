' Provides a base for ring readers. Subclasses implement Load and fill rings, a ring-set id and
' warnings held in protected lists, which read-only properties expose. CheckInitialFile is the
' shared entry check: it rejects a blank or missing filename, reads the whole file as text into a
' SurveyedFileContents, appends that to the file list, and then rejects empty content. Each
' failure is raised as a RingReaderException whose message is the RingReadError name.
' SurveyedFileContents holds a file's text, path, creation date and ring-set name, with constants
' that spell its property names.
Imports System.ComponentModel
Imports System.IO

Namespace UU_IO
    <LicenseProvider(GetType(FreeLicenseProvider))>
    Public MustInherit Class AbstractRingReader

        Protected _rings As New List(Of UUBase.Common.Core.Ring)
        Protected _ringSetId As String
        Protected _fileContents As New List(Of SurveyedFileContents)
        Protected _warnings As New List(Of String)

        Shared Sub New()
            LicenseManager.Validate(GetType(AbstractRingReader))
        End Sub

        Public MustOverride Sub Load(filename As String)

        ''' <summary>
        ''' Why a file could not be read at all.
        ''' </summary>
        Public Enum RingReadError
            FilenameNotSet
            FileDoesNotExist
            FileEmpty
        End Enum

        ''' <summary>
        ''' Do Some basic checking of the file
        ''' </summary>
        ''' <param name="filename"></param>
        ''' <returns></returns>
        Protected Function CheckInitialFile(filename As String) As SurveyedFileContents

            Dim file_contents As SurveyedFileContents = Nothing

            ' Select Case True takes the first true case, so a blank filename is reported before
            ' existence is tested, and only a file that passes both checks reaches the read below.
            Select Case True
                Case String.IsNullOrWhiteSpace(filename)
                    Throw New RingReaderException(RingReadError.FilenameNotSet)
                Case Not File.Exists(filename)
                    Throw New RingReaderException(RingReadError.FileDoesNotExist)
                Case Else
                    file_contents = New SurveyedFileContents
            End Select

            ' Reads the whole file into one string; I/O errors from this read are not caught here.
            file_contents.FileContents = File.ReadAllText(filename)
            file_contents.Filename = filename
            ' The record is added before the emptiness check, so a file rejected as FileEmpty
            ' still appears in FileDetails.
            Me._fileContents.Add(file_contents)

            If String.IsNullOrWhiteSpace(file_contents.FileContents) Then
                Throw New RingReaderException(RingReadError.FileEmpty)
            End If

            Return file_contents

        End Function


#Region " Properties "
        ''' <summary>
        ''' Returns the live list, not a copy, so callers and subclasses share and can change the
        ''' same collection; FileDetails and Warnings behave the same way.
        ''' </summary>
        Public ReadOnly Property Rings As List(Of UUBase.Common.Core.Ring)
            Get
                Return Me._rings
            End Get
        End Property

        Public ReadOnly Property RingSetID As String
            Get
                Return Me._ringSetId
            End Get
        End Property

        Public ReadOnly Property FileDetails As List(Of SurveyedFileContents)
            Get
                Return Me._fileContents
            End Get
        End Property

        Public ReadOnly Property Warnings As List(Of String)
            Get
                Return Me._warnings
            End Get
        End Property
#End Region

        <LicenseProvider(GetType(FreeLicenseProvider))>
        Public Class RingReaderException
            Inherits Exception

            Shared Sub New()
                LicenseManager.Validate(GetType(RingReaderException))
            End Sub

            Public Sub New(reason As RingReadError)
                ' The message is the enum member name, e.g. FileDoesNotExist.
                MyBase.New(reason.ToString())
            End Sub

            Public Sub New(message As String)
                MyBase.New(message)
            End Sub

        End Class

    End Class


#Region " Surveyed File Contents Class "
    <LicenseProvider(GetType(FreeLicenseProvider))>
    Public Class SurveyedFileContents
        Private _fileContents As String
        ''' <summary>
        ''' CheckInitialFile sets neither this date nor the ring-set name; both stay at their
        ''' defaults until assigned.
        ''' </summary>
        Private _fileCreationDate As Date
        Private _filename As String
        Private _ringsetName As String
        ''' <summary>
        ''' Each constant equals the name of one property of this class.
        ''' </summary>
        Public Const PI_CONTENTS As String = "FileContents"
        Public Const PI_DATE As String = "FileCreationDate"
        Public Const PI_FILENAME As String = "Filename"
        Public Const PI_SHORT_FILENAME As String = "ShortFilename"
        Public Const PI_RINGSET_NAME As String = "RingSetName"

        Shared Sub New()
            LicenseManager.Validate(GetType(SurveyedFileContents))
        End Sub

        Public Property FileContents As String
            Get
                Return Me._fileContents
            End Get
            Set(ByVal value As String)
                ' Assigns only on a change. When nothing is stored yet, the new value is always
                ' taken, and a Nothing value replaces a stored string because Equals(Nothing) is
                ' false.
                If Me._fileContents Is Nothing OrElse Not Me._fileContents.Equals(value) Then
                    Me._fileContents = value
                End If
            End Set
        End Property

        Public Property FileCreationDate As Date
            Get
                Return Me._fileCreationDate
            End Get
            Set(ByVal value As Date)
                If Me._fileCreationDate <> value Then
                    Me._fileCreationDate = value
                End If
            End Set
        End Property

        Public Property Filename As String
            Get
                Return Me._filename
            End Get
            Set(ByVal value As String)
                If Me._filename Is Nothing OrElse Not Me._filename.Equals(value) Then
                    Me._filename = value
                End If
            End Set
        End Property
        Public ReadOnly Property ShortFilename As String
            Get
                ' Strips the directory, e.g. surveys\ring1.txt gives ring1.txt; a Nothing filename
                ' yields Nothing.
                Return Path.GetFileName(Me._filename)
            End Get
        End Property


        Public Property RingSetName As String
            Get
                Return Me._ringsetName
            End Get
            Set(ByVal value As String)
                If Me._ringsetName Is Nothing OrElse Not Me._ringsetName.Equals(value) Then
                    Me._ringsetName = value
                End If
            End Set
        End Property


    End Class
#End Region

End Namespace
