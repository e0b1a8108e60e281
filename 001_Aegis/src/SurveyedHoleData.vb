Imports System.Globalization
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary

''' <summary>
''' Contains data about the most recently imported survey data file
''' </summary>
Public Class SurveyedHoleData
	Implements UUBase.Common.Core.Interfaces.IStreamable

#Region "Public fields"

	''' <summary>
	''' Identifies the name of the <see cref="SurveyedHoleData.ImportedBy"/> property
	''' </summary>
	Public Const IMPORTED_BY_PROPERTY_IDENTIFIER As String = "ImportedBy"

	''' <summary>
	''' Identifies the name of the <see cref="SurveyedHoleData.ImportedOn"/> property
	''' </summary>
	Public Const IMPORTED_ON_PROPERTY_IDENTIFIER As String = "ImportedOn"

	''' <summary>
	''' Identifies the name of the <see cref="SurveyedHoleData.FileContents"/> property
	''' </summary>
	Public Const FILE_CONTENTS_PROPERTY_IDENTIFIER As String = "FileContents"

	''' <summary>
	''' Identifies the name of the <see cref="SurveyedHoleData.Filename"/> property
	''' </summary>
	Public Const FILENAME_PROPERTY_IDENTIFIER As String = "Filename"

	''' <summary>
	''' The name of the user that imported the data
	''' </summary>
	Public ReadOnly Property ImportedBy() As String
		Get
			Return _ImportedBy
		End Get
	End Property
	Private _ImportedBy As String

	''' <summary>
	''' The local date and time at which the data was imported
	''' </summary>
	Public ReadOnly Property ImportedOn() As Date
		Get
			Return _ImportedOn
		End Get
	End Property
	Private _ImportedOn As Date

	''' <summary>
	''' The raw data itself
	''' </summary>
	Public ReadOnly Property FileContents() As String
		Get
			Return _FileContents
		End Get
	End Property
	Private _FileContents As String

	''' <summary>
	''' The name of the file from which the data was read
	''' </summary>
	Public ReadOnly Property Filename() As String
		Get
			Return _Filename
		End Get
	End Property
	Private _Filename As String

#End Region

	Private Const _CLASS_VERSION_1 As Int32 = 1

	''' <summary>
	''' Reads state from an input stream.
	''' </summary>
	''' <param name="inputStream">Stream providing the state to be read.</param>
	''' <remarks>
	''' If the state of this object is not the same version of the state held in a stream
	''' then the loader of the object state should throw an exception.
	''' </remarks>
	Public Sub Read(inputStream As System.IO.Stream) Implements UUBase.Common.Core.Interfaces.IStreamable.Read

#Region "Private variables to read binary data into"

		Dim reader As BinaryReader
		Dim classVersion As Integer
		Dim importedOnString As String

#End Region

		reader = New BinaryReader(inputStream)
		' The version Int32 always comes first in the stream, ahead of the four flagged fields.
		classVersion = reader.ReadInt32()
		VersionHelpers.CheckVersion(_CLASS_VERSION_1, classVersion, Me.GetType.Name)
		' Only version 1 is read, and any other version leaves every field unchanged.
		Select Case classVersion
			Case _CLASS_VERSION_1
				If reader.ReadBoolean Then _Filename = reader.ReadString()
				If reader.ReadBoolean Then _FileContents = reader.ReadString()
				If reader.ReadBoolean Then _ImportedBy = reader.ReadString()
				' With no stored date, _ImportedOn keeps its current value.
				If reader.ReadBoolean Then
					importedOnString = reader.ReadString()
					Try
						' Write stores universal time. The parsed value has unspecified kind,
						' which ToLocalTime treats as universal, so the field comes back in local
						' time.
						Dim importedOnUTC As Date = Date.ParseExact(importedOnString, "created_field", CultureInfo.InvariantCulture)
						Dim importedOnLocal As Date = importedOnUTC.ToLocalTime
						_ImportedOn = importedOnLocal
					Catch ex As FormatException
						' If the date cannot be parsed then default to Now
						_ImportedOn = Date.Now
					Catch ex As Exception
						' Any failure other than a malformed date propagates to the caller.
						Throw
					End Try
				End If
		End Select
	End Sub

	''' <summary>
	''' Writes state to an output stream.
	''' </summary>
	''' <param name="outputStream">Stream receiving the state to be written.</param>
	''' <param name="saveAsReleaseVersion">Product version number for which the stream state is saved.</param>
	''' <remarks>
	''' A call to <see cref="Write"/> should be accompanied by a call to <see cref="Read"/> in order to
	''' retrieve the state from the stream.
	''' </remarks>
	Public Sub Write(outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements UUBase.Common.Core.Interfaces.IStreamable.Write

#Region "Private variables to write binary data into"

		Dim writer As BinaryWriter
		Dim importedOn As String

#End Region

		writer = New BinaryWriter(outputStream)
		writer.Write(_CLASS_VERSION_1)
		' Each string follows a Boolean presence flag. Null and empty both write False, so an
		' empty string reads back as Nothing. The field order here must match Read.
		writer.Write(Not String.IsNullOrEmpty(_Filename))
		If Not String.IsNullOrEmpty(_Filename) Then writer.Write(_Filename)
		writer.Write(Not String.IsNullOrEmpty(_FileContents))
		If Not String.IsNullOrEmpty(_FileContents) Then writer.Write(_FileContents)
		writer.Write(Not String.IsNullOrEmpty(_ImportedBy))
		If Not String.IsNullOrEmpty(_ImportedBy) Then writer.Write(_ImportedBy)
		' Converted to universal time so the stored value does not depend on the time zone of the
		' machine that saved it.
		importedOn = _ImportedOn.ToUniversalTime().ToString("created_field", CultureInfo.InvariantCulture)
		writer.Write(Not String.IsNullOrEmpty(importedOn))
		If Not String.IsNullOrEmpty(importedOn) Then writer.Write(importedOn)
	End Sub

End Class
