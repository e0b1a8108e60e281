' Holds a project's identifying metadata and raises PropertyChanged whenever a setter receives a
' different value. The header saves itself as a versioned binary record. writeToStream writes a
' version number and then the fields in a fixed order, and the stream constructor reads them back
' in that same order, skipping fields newer than the stored version. Dates travel as UTC
' round-trip text and come back as local time. Clone reuses this round trip through a memory
' stream, so a copy holds exactly what serialization keeps.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary

Partial Public Class ProjectHeader : Implements ICloneable
	Implements INotifyPropertyChanged

	''' <summary>
	''' Written first in every record. A record whose version is below 2 has no Keywords field, so
	''' the read leaves _keywords as Nothing.
	''' </summary>
	Private Const CLASS_VER As Int32 = 2

	''' <summary>A new project's header: no name or place yet, created and modified now by the current user.</summary>
	Public Sub New()
		_id = String.Empty
		_description = String.Empty
		_location = String.Empty
		_createdBy = Environment.UserName
		_keywords = String.Empty
		_createDate = Date.Now
		_lastModifiedDate = Date.Now
	End Sub

	''' <summary>Reads a header written by writeToStream.</summary>
	Public Sub New(inputStream As Stream)
		' Fields are filled straight from the stream, so no PropertyChanged events fire during
		' construction.
		readFromStream(inputStream)
	End Sub

	''' <summary>The dates are written as round-trip text.</summary>
	Private Const DateTimeSaveFormat As String = "o"

	Public Const ID_PROPERTY_IDENTIFIER As String = "Id"
	Private _id As String
	Public Property Id As String
		Get
			Return _id
		End Get
		Set(value As String)
			' The shared String.Equals accepts Nothing on either side. Assigning the same text
			' raises no event, while Nothing versus an empty string counts as a change.
			If Not String.Equals(_id, value) Then
				_id = value
				RaisePropertyChanged(ID_PROPERTY_IDENTIFIER)
			End If
		End Set
	End Property

	Public Const DESCRIPTION_PROPERTY_IDENTIFIER As String = "Description"
	Private _description As String
	Public Property Description As String
		Get
			Return _description
		End Get
		Set(value As String)
			If Not String.Equals(_description, value) Then
				_description = value
				RaisePropertyChanged(DESCRIPTION_PROPERTY_IDENTIFIER)
			End If
		End Set
	End Property

	Public Const LOCATION_PROPERTY_IDENTIFIER As String = "Location"
	Private _location As String
	Public Property Location As String
		Get
			Return _location
		End Get
		Set(value As String)
			If Not String.Equals(_location, value) Then
				_location = value
				RaisePropertyChanged(LOCATION_PROPERTY_IDENTIFIER)
			End If
		End Set
	End Property

	Public Const CREATED_BY_PROPERTY_IDENTIFIER As String = "CreatedBy"
	Private _createdBy As String
	Public Property CreatedBy As String
		Get
			Return _createdBy
		End Get
		Set(value As String)
			If Not String.Equals(_createdBy, value) Then
				_createdBy = value
				RaisePropertyChanged(CREATED_BY_PROPERTY_IDENTIFIER)
			End If
		End Set
	End Property

	Public Const CREATE_DATE_PROPERTY_IDENTIFIER As String = "CreateDate"
	Private _createDate As DateTime
	Public Property CreateDate As DateTime
		Get
			Return _createDate
		End Get
		Set(value As DateTime)
			' DateTime equality compares ticks only, so a value differing just in Kind is treated
			' as unchanged and raises no event.
			If Not Date.Equals(_createDate, value) Then
				_createDate = value
				RaisePropertyChanged(CREATE_DATE_PROPERTY_IDENTIFIER)
			End If
		End Set
	End Property

	Public Const LAST_MODIFIED_DATE_PROPERTY_IDENTIFIER As String = "LastModifiedDate"
	Private _lastModifiedDate As DateTime
	Public Property LastModifiedDate As DateTime
		Get
			Return _lastModifiedDate
		End Get
		Set(value As DateTime)
			If Not Date.Equals(_lastModifiedDate, value) Then
				_lastModifiedDate = value
				RaisePropertyChanged(LAST_MODIFIED_DATE_PROPERTY_IDENTIFIER)
			End If
		End Set
	End Property

	Public Const KEY_WORDS_PROPERTY_IDENTIFIER As String = "Keywords"
	Private _keywords As String
	Public Property Keywords As String
		Get
			Return _keywords
		End Get
		Set(value As String)
			If Not String.Equals(_keywords, value) Then
				_keywords = value
				RaisePropertyChanged(KEY_WORDS_PROPERTY_IDENTIFIER)
			End If
		End Set
	End Property

	Public ReadOnly Property FilePath As String
		Get
			' Path.Combine places Id plus the extension inside the Location folder. For example,
			' Location "C:\Proj" and Id "alpha" give "C:\Proj\alpha" followed by the extension.
			Return IO.Path.Combine(Location, Id & ProjectConstants.ProjectFileExtension)
		End Get
	End Property

#Region "INotifyPropertyChanged"
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	Private Sub RaisePropertyChanged(ByVal propertyName As String)
		' Copying the handler first means a subscriber removed between the check and the call
		' cannot leave a Nothing delegate to invoke.
		Dim eventCopy As PropertyChangedEventHandler = PropertyChangedEvent
		If eventCopy IsNot Nothing Then
			eventCopy(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
#End Region

#Region "ICloneable"
	Public Function Clone() As ProjectHeader
		Dim m As New MemoryStream()
		' Because the copy goes through serialization, a Nothing Keywords becomes an empty string
		' in the clone.
		writeToStream(m, calmeZo.Aegis.Base.Version.MostRecent)

		' Rewinding is needed because the constructor reads from the current position, which is
		' the end after writing.
		m.Seek(0, SeekOrigin.Begin)
		Return New ProjectHeader(m)
	End Function

	Public Function CloneImplementation() As Object Implements ICloneable.Clone
		Return Clone()
	End Function
#End Region

#Region "ISerializableBinary"
	Private Sub readFromStream(inputStream As Stream)
		Dim rdr As New BinaryReader(inputStream)
		' The leading Int32 is the record's layout version, written from CLASS_VER.
		Dim classVer As Int32 = rdr.ReadInt32()
		VersionHelpers.CheckVersion(CLASS_VER, classVer, Me.GetType().Name)

		If classVer >= 1 Then
			' These reads must stay in exactly the order writeToStream writes them, because
			' BinaryReader strings carry no field names.
			Me._id = rdr.ReadString()
			Me._description = rdr.ReadString()
			Me._location = rdr.ReadString()
			Me._createdBy = rdr.ReadString()

			Const F = DateTimeSaveFormat
			Dim str As String = rdr.ReadString()
			Dim tmpDate As Date
			Try
				' Unparsable date text falls back to the current time rather than failing the
				' whole header. Any other exception is rethrown unchanged.
				tmpDate = Date.ParseExact(str, F, System.Globalization.CultureInfo.InvariantCulture)
				Me._createDate = tmpDate.ToLocalTime
			Catch ex As FormatException
				Me._createDate = Date.Now
			Catch ex As Exception
				Throw
			End Try

			str = rdr.ReadString()
			Try
				tmpDate = Date.ParseExact(str, F, System.Globalization.CultureInfo.InvariantCulture)
				Me._lastModifiedDate = tmpDate.ToLocalTime
			Catch ex As FormatException
				Me._lastModifiedDate = Date.Now
			Catch ex As Exception
				Throw
			End Try
		End If

		' Only version 2 and later records contain Keywords, which is read last.
		If classVer >= 2 Then
			Me._keywords = rdr.ReadString()
		End If
	End Sub

	''' <summary>
	''' Always writes the current CLASS_VER layout. BinaryWriter throws on a Nothing string, so
	''' every string field except Keywords must be set before saving.
	''' </summary>
	Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As Version)
		Dim wrtr As New BinaryWriter(outputStream)
		wrtr.Write(CLASS_VER)
		wrtr.Write(_id)
		wrtr.Write(_description)
		wrtr.Write(_location)
		wrtr.Write(_createdBy)

		Const F = DateTimeSaveFormat
		' Converting to UTC before formatting keeps the stored instant independent of the writing
		' machine's time zone.
		wrtr.Write(_createDate.ToUniversalTime.ToString(F, CultureInfo.InvariantCulture))
		wrtr.Write(_lastModifiedDate.ToUniversalTime.ToString(F, CultureInfo.InvariantCulture))
		' A Nothing Keywords is written as an empty string, the only field guarded this way.
		wrtr.Write(If(_keywords, String.Empty))
	End Sub


#End Region

End Class
