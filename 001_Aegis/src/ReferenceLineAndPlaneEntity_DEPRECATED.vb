' Holds a reference line plus burden plane position, end of line, dump angle, azimuth and
' reference length, notifying listeners when a value changes and marking the entity invalidated
' when most of them change. Instances are saved and restored through a binary layout written by
' writeToStream and read by readFromStream, and Clone copies an entity by passing it through that
' layout in memory. Reference length is not stored; reading resets it to the line's length.
' Drawing outputs the line's points as a black path.
Imports System.IO
Imports UU_CAD
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Math.Geometry

Partial Public Class ReferenceLineAndPlaneEntity_DEPRECATED
	Inherits CADEntity
	Implements ICloneable, ICoreEntity

	''' <summary>An entity of the current format version, with no line yet.</summary>
	Public Sub New()
		' _version is the newest format this class reads and writes; readFromStream rejects any
		' stream whose leading integer is larger.
		_version = 1
	End Sub

	''' <summary>An entity read from a stream written by <see cref="writeToStream"/>.</summary>
	Public Sub New(inputStream As Stream)
		Me.New()
		' Me.New runs first so _version is already 1 when readFromStream compares the stream's
		' version against it.
		readFromStream(inputStream)
	End Sub

	Public Const ID_PROPERTY_IDENTIFIER As String = "Id"
	Private _id As String
	Public Const LINE_PROPERTY_IDENTIFIER As String = "Line"
	Private _line As PiecewiseLinearPath3
	Public Const BURDEN_PLANE_POSITION_PROPERTY_IDENTIFIER As String = "BurdenPlanePosition"
	Private _burdenPlanePosition As Double
	Public Const END_OF_LINE_PROPERTY_IDENTIFIER As String = "EndOfLine"
	Private _endOfLine As Double
	Public Const DUMP_ANGLE_PROPERTY_IDENTIFIER As String = "DumpAngle"
	Private _dumpAngle As Double
	Public Const AZIMUTH_PROPERTY_IDENTIFIER As String = "Azimuth"
	Private _azimuth As Double
	Public Const REFERENCE_LENGTH_PROPERTY_IDENTIFIER As String = "ReferenceLength"
	Private _referenceLength As Double
	Private _version As Integer

	Public Property ID As String Implements ICoreEntity.ID
		Get
			Return _id
		End Get
		Set(value As String)
			If Not String.Equals(value, _id) Then
				_id = value
				MyBase.OnPropertyChanged("")
			End If
		End Set
	End Property

	Public Property Line As PiecewiseLinearPath3
		Get
			Return _line
		End Get
		Set(value As PiecewiseLinearPath3)
			' The change is detected by reference, so editing the same path instance in place
			' raises no notification and leaves Invalidated unchanged.
			If _line IsNot value Then
				_line = value
				MyBase.Invalidated = True
				MyBase.OnPropertyChanged("")
			End If
		End Set
	End Property

	Public Property BurdenPlanePosition As Double
		Get
			Return _burdenPlanePosition
		End Get
		Set(value As Double)
			If _burdenPlanePosition <> value Then
				_burdenPlanePosition = value
				MyBase.Invalidated = True
				MyBase.OnPropertyChanged("")
			End If
		End Set
	End Property

	Public Property EndOfLine As Double
		Get
			Return _endOfLine
		End Get
		Set(value As Double)
			' Unlike the other double setters, this one notifies listeners but does not set
			' Invalidated.
			If _endOfLine <> value Then
				_endOfLine = value
				MyBase.OnPropertyChanged("")
			End If
		End Set
	End Property

	Public Property DumpAngle As Double
		Get
			Return _dumpAngle
		End Get
		Set(value As Double)
			If _dumpAngle <> value Then
				_dumpAngle = value
				MyBase.Invalidated = True
				MyBase.OnPropertyChanged("")
			End If
		End Set
	End Property

	Public Property Azimuth As Double
		Get
			Return _azimuth
		End Get
		Set(value As Double)
			If _azimuth <> value Then
				_azimuth = value
				MyBase.Invalidated = True
				MyBase.OnPropertyChanged("")
			End If
		End Set
	End Property

	Public Property ReferenceLength As Double
		Get
			Return _referenceLength
		End Get
		Set(value As Double)
			If _referenceLength <> value Then
				_referenceLength = value
				MyBase.Invalidated = True
				MyBase.OnPropertyChanged("")
			End If
		End Set
	End Property

	Public Function CloneImplementation() As Object Implements ICloneable.Clone
		Return Clone()
	End Function

	Public Function Clone() As ReferenceLineAndPlaneEntity_DEPRECATED
		' The stream is rewound to position 0 so the read starts at the version integer; a
		' ReferenceLength that differs from the line's length is not carried into the copy.
		Dim stream As New MemoryStream()
		writeToStream(stream, Global.calmeZo.Aegis.Base.Version.MostRecent)
		stream.Seek(0L, SeekOrigin.Begin)
		Return New ReferenceLineAndPlaneEntity_DEPRECATED(stream)
	End Function

	Private Sub readFromStream(inputStream As Stream)
		Dim reader As New BinaryReader(inputStream)
		' With _version at 1, streams marked 0 or 1 are read and a stream marked 2 throws.
		If reader.ReadInt32() > _version Then
			Throw New Exception("")
		End If
		_id = reader.ReadString()
		' The path reads its own data straight from the underlying stream, between the id and the
		' doubles.
		_line = New PiecewiseLinearPath3(inputStream)
		_burdenPlanePosition = reader.ReadDouble()
		_endOfLine = reader.ReadDouble()
		_dumpAngle = reader.ReadDouble()
		_azimuth = reader.ReadDouble()
		Visible = reader.ReadBoolean()
		' A value set earlier through ReferenceLength is replaced here by the line's length.
		_referenceLength = Line.length
	End Sub

	Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As Global.calmeZo.Aegis.Base.Version)
		Dim writer As New BinaryWriter(outputStream)
		writer.Write(_version)
		writer.Write(_id)
		' Flushing before the path writes to outputStream itself keeps the version and id bytes
		' ahead of the path bytes.
		writer.Flush()
		_line.writeToStream(outputStream, saveAsReleaseVersion)
		writer.Write(_burdenPlanePosition)
		writer.Write(_endOfLine)
		writer.Write(_dumpAngle)
		writer.Write(_azimuth)
		writer.Write(Visible)
		writer.Flush()
	End Sub

	Protected Overrides Sub drawEntity()
		MyBase.DrawPath(New CADLinearPath(_line.points, Color.Black))
	End Sub

	Protected Overrides Sub drawSliced(plane As Plane3)
		Dim onPlane As Boolean = True
		For Each point As Point3 In _line.points
			' A point counts as on the plane when distanceTo gives no more than 0.001, so 0.0005
			' keeps onPlane true while 0.002 clears it and ends the loop.
			If plane.distanceTo(point) > 0.001 Then
				onPlane = False
				Exit For
			End If
		Next
		If onPlane Then
			drawEntity()
		Else
			MyBase.DrawPath(New CADLinearPath(_line.points, Color.Black))
		End If
	End Sub

End Class
