' Writes points with text attributes as Datamine binary records: six fixed numeric fields, then
' each attribute split into 4-character text fields. The two constructors, one for a file name and
' one for a stream, count the points and then take an enumerator over them. The sequence is
' therefore enumerated twice and must yield the same items both times. Fields and writeNextRecord
' both derive each attribute's field count as the ceiling of its header width divided by 4, and
' both walk the attributes in the dictionary's key order.
Imports System.IO

Imports UUBase.Common.Math.Geometry
Imports calmeZo.Utilities.Strings

Namespace UU_IO.Datamine.Writers
Public Class DataminePointWithAttributesWriter
	Inherits DatamineWriter

	Public Sub New(file_name As String, points As IEnumerable(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String))), _
				   headers As Dictionary(Of String, Integer), scale_factor As Double)

		MyBase.New(file_name)

		mCurrentPoint = 0
		mPointCount = points.Count


		mPoints = points.GetEnumerator
		mScaleFactor = scale_factor

		mHeader = headers
		If mHeader IsNot Nothing AndAlso mHeader.Count > 0 Then
			' Snapshot of the key order used when writing; Fields iterates mHeader directly, so
			' the dictionary should not change after construction.
			mHeaderIndex = New List(Of String)(mHeader.Keys.ToList)
		End If

	End Sub

	Public Sub New(stream As Stream, points As IEnumerable(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String))), _
				   headers As Dictionary(Of String, Integer), scale_factor As Double)

		MyBase.New(stream)

		mCurrentPoint = 0
		mPointCount = points.Count

		mPoints = points.GetEnumerator
		mScaleFactor = scale_factor

		mHeader = headers
		If mHeader IsNot Nothing AndAlso mHeader.Count > 0 Then
			mHeaderIndex = New List(Of String)(mHeader.Keys.ToList)
		End If

	End Sub

	Dim mHeader As Dictionary(Of String, Integer)

	Protected Overrides ReadOnly Property Fields As DMField()
		Get
			'PointX
			'PointY
			'PointZ
			'Inside
			Dim fieldList As New List(Of DMField)({New DMField(True, X_SUBCODE, 1, 0, 0),
												   New DMField(True, Y_SUBCODE, 2, 0, 0),
												   New DMField(True, Z_SUBCODE, 3, 0, 0),
												   New DMField(True, INSIDE_SUBCODE, 4, 0, 0),
												   New DMField(True, "PFA", 5, 0, 0),
												   New DMField(True, "PFB", 6, 0, 0)})

			'Current index including already created fields
			Dim index As Integer = 7

			'Variable total fields
			If mHeader IsNot Nothing Then

				For Each kvp As KeyValuePair(Of String, Integer) In mHeader

					Dim field_number As Double
					Dim max_field_number As Double

					' A width of 10 gives Ceiling(2.5) = 3 fields, numbered 1 to 3 at consecutive
					' positions starting from 7.
					max_field_number = Math.Ceiling(kvp.Value / 4)

					field_number = 1.0R

					Do While field_number <= max_field_number

						fieldList.Add(New DMField(False, kvp.Key, index, CInt(field_number), 0))
						index += 1
						field_number += 1
					Loop

				Next

			End If

			Return fieldList.ToArray()

		End Get
	End Property


	Private mPoints As IEnumerator(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String)))

	Private mPointCount As Integer
	Private mCurrentPoint As Integer

	Private mScaleFactor As Double

	Protected Overrides Sub writeNextRecord(writer As System.IO.BinaryWriter)

		Dim mTerminatingCharacters As Char()
		Dim point_3d As Point3

		' Each call consumes one point, so calls must not exceed RecordCount.
		mPoints.MoveNext()
		point_3d = mPoints.Current.Item1
		mCurrentPoint += 1

		'Write Points
		writer.Write(CDbl(mScaleFactor * point_3d.x))
		writer.Write(CDbl(mScaleFactor * point_3d.y))
		writer.Write(CDbl(mScaleFactor * point_3d.z))
		writer.Write(1.0R)

		writer.Write(1001.0R)
		writer.Write(201.0R)

		mTerminatingCharacters = {ControlChars.NullChar, " "c, " "c, " "c}

		If mHeader IsNot Nothing AndAlso mHeader.Count > 0 Then

			'Write things for the custom header
			For Each file_header As String In mHeaderIndex

				' The dictionary indexer throws KeyNotFoundException when a point lacks one of the
				' header keys.
				Dim valueAsAscii = mPoints.Current.Item2(file_header).UnicodeToASCII
				Dim num_fields As Double = Math.Ceiling(mHeader(file_header) / 4)

				Dim field_index As Integer = 0

				Dim ch As Char

				Dim _char As New List(Of Char)
				Dim str As String = valueAsAscii
				Dim i As Integer = 0
				' Characters beyond num_fields * 4 are dropped: "ABCDEFGHIJ" at width 8 writes
				' only "ABCD" and "EFGH".
				Do While i < str.Length AndAlso field_index < num_fields

					ch = str(i)
					_char.Add(ch)

					If _char.Count = 4 Then
						' Each full 4-character chunk is followed by a null and three spaces.
						_char.AddRange(mTerminatingCharacters)
						writer.Write(_char.ToArray)
						field_index += 1
						_char.Clear()
					End If
					i += 1
				Loop

				' Pads a trailing partial chunk with spaces, so "IJ" is written as "IJ" followed
				' by two spaces.
				If _char.Count <> 0 Then
					Dim length As Integer = 4 - _char.Count

					For j As Integer = 1 To length
						_char.Add(" "c)
					Next

					_char.AddRange(mTerminatingCharacters)
					writer.Write(_char.ToArray)
					field_index += 1
				End If

				' Fills unused fields with blanks so every record has the same layout: "AB" at
				' width 10 gives one padded chunk and two blank fields.
				For num_fields_written As Double = 1 To num_fields - field_index

					writer.Write(New Char() {" "c, " "c, " "c, " "c})
					writer.Write(mTerminatingCharacters)

				Next

			Next

		End If

	End Sub

	Private mHeaderIndex As List(Of String)

	Protected Overrides ReadOnly Property RecordCount As Integer
		Get
			Return mPointCount
		End Get
	End Property

End Class
End Namespace
