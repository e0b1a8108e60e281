' Reads a comma- or tab-separated survey file of drill hole points and adds the rings it describes
' to this reader's ring list. The header line fixes the column positions. Each data row then adds
' one point to its ring and hole in a nested dictionary. Holes with at least two points become
' Ring objects with holes built from polylines. Load runs these steps in that order and restores
' the earlier file contents and rings if any step throws. A separate helper moves zero-length
' holes of a ring into its un-drilled list.
#Region "Imports"

Imports calmeZo.Utilities
Imports calmeZo.Utilities.Strings
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Surveyed
Imports UUBase.Common.Math.Geometry

#End Region

Namespace UU_IO
	Public Class SurveyedHoleCSVPoint
		Inherits AbstractRingReader

#Region "ID's surveyed hole file"

		Public Const ID_ring As String = "ring"
		Public Const ID_hole As String = "hole"
		Public Const ID_x As String = "x"
		Public Const ID_y As String = "y"
		Public Const ID_z As String = "z"
		''' <summary>
		''' Column indexes found by ReadHeaderLine; they must be set before StreamIntoMemory reads
		''' any row.
		''' </summary>
		Private csvRingLocation As Integer
		Private csvHoleLocation As Integer
		Private csvPointXLocation As Integer
		Private csvPointYLocation As Integer
		Private csvPointZLocation As Integer
		Public Const ID_radius As String = "radius"
		Public Const ID_breakthrough As String = "breakthrough"
		Public Const ID_comments As String = "comments"

		''' <summary>
		''' Optional column indexes; these stay -1 when the header lacks the column, and the row
		''' parser then skips the value.
		''' </summary>
		Private csvPointRadiusLocation As Integer
		Private csvPointBreakthroughLocation As Integer
		Private commentsLocation As Integer

#End Region

#Region "SurveyedHoleCSVPoint private fields"

		''' <summary>
		''' Collects every row for one ring and hole. Coordinates grow in file order, while Radius,
		''' Breakthrough and Comments keep the last non-empty value read.
		''' </summary>
		Private Class SurveyedPoint

			Public Property Coordinates() As New List(Of Point3)
			Public Property Radius() As Double
			Public Property Comments() As String
			Public Property Breakthrough() As Boolean

		End Class

#End Region

#Region "SurveyedHoleCSVPoint Methods"

		''' <summary>
		''' Consumes lines up to and including the first line that is not blank and not a comment,
		''' and treats that line as the header.
		''' </summary>
		Private Sub ReadHeaderLine(sr As IO.StreamReader)
			Dim s As String
			Dim sPart As String()

			Do Until sr.EndOfStream
				s = sr.ReadLine
				If String.IsNullOrEmpty(s) OrElse Equals(s.First, "#"c) Then Continue Do
				sPart = s.Split(CChar(","))
				' A comma split giving fewer than five parts means the line is tab separated. For
				' example, "ring<tab>hole<tab>x<tab>y<tab>z" splits on commas into one part, so it
				' is split again on tabs.
				If sPart Is Nothing OrElse sPart.Count < 5 Then
					' Tab seperated values
					sPart = s.Split(CChar(vbTab))
				End If

				Dim iPoint As Integer
				For iPoint = 0 To sPart.Count - 1
					sPart(iPoint) = sPart(iPoint).Trim
					' Header names are lowercased so that "Ring" or " X " still match the
					' lowercase IDs. Data rows are only trimmed, so ring and hole names keep their
					' case.
					sPart(iPoint) = sPart(iPoint).ToLower
				Next

				csvRingLocation = Array.IndexOf(sPart, ID_ring)
				csvHoleLocation = Array.IndexOf(sPart, ID_hole)
				csvPointXLocation = Array.IndexOf(sPart, ID_x)
				csvPointYLocation = Array.IndexOf(sPart, ID_y)
				csvPointZLocation = Array.IndexOf(sPart, ID_z)
				csvPointRadiusLocation = Array.IndexOf(sPart, ID_radius)
				csvPointBreakthroughLocation = Array.IndexOf(sPart, ID_breakthrough)
				commentsLocation = Array.IndexOf(sPart, ID_comments)

				' Only ring, hole, x, y and z are required; radius, breakthrough and comments may
				' be missing.
				If csvRingLocation = -1 Then Throw New UU_IO.AbstractRingReader.RingReaderException("Invalid file format. Unable to locate 'ring'")
				If csvHoleLocation = -1 Then Throw New UU_IO.AbstractRingReader.RingReaderException("Invalid file format. Unable to locate 'hole'")
				If csvPointXLocation = -1 Then Throw New UU_IO.AbstractRingReader.RingReaderException("Invalid file format. Unable to locate 'x'")
				If csvPointYLocation = -1 Then Throw New UU_IO.AbstractRingReader.RingReaderException("Invalid file format. Unable to locate 'y'")
				If csvPointZLocation = -1 Then Throw New UU_IO.AbstractRingReader.RingReaderException("Invalid file format. Unable to locate 'z'")
				Exit Do
			Loop
		End Sub

		Private Shared Function TryParseCoordinate(text As String, ByRef value As Double) As Boolean
			' Tries the invariant culture first, so "1.5" parses anywhere, then falls back to the
			' current culture. Under a comma-decimal culture, "1,5" can only arrive through a
			' tab-separated file, because a comma split would have cut it.
			Return Double.TryParse(text, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, value) OrElse Double.TryParse(text, value)
		End Function

		Private Function StreamIntoMemory(sr As IO.StreamReader) As Dictionary(Of String, Dictionary(Of String, SurveyedPoint))
			Dim resDict As Dictionary(Of String, Dictionary(Of String, SurveyedPoint))

			resDict = New Dictionary(Of String, Dictionary(Of String, SurveyedPoint))
			' Reads the rest of the stream after the header. A blank line or a line starting with
			' '#' is skipped.
			Do Until sr.EndOfStream
				Dim bPointParsingQuestion As Boolean
				Dim bFaultyBreakthrough As Boolean

				bPointParsingQuestion = False
				bFaultyBreakthrough = False
				Dim s As String = sr.ReadLine
				If String.IsNullOrEmpty(s) OrElse Equals(s.First, "#"c) Then Continue Do
				Dim sPart As String()
				sPart = s.Split(CChar(","))
				If sPart Is Nothing OrElse sPart.Count < 5 Then
					sPart = s.Split(CChar(vbTab))
				End If

				For i = 0 To sPart.Count - 1
					sPart(i) = sPart(i).Trim
				Next
				' Required columns are indexed directly, so a row with too few fields throws. Load
				' turns that exception into a RingReaderException and rolls back.
				Dim ringName As String = sPart(csvRingLocation)
				Dim holeName As String = sPart(csvHoleLocation)

				Dim xPoint As Double
				Dim yPoint As Double
				Dim zPoint As Double
				Dim pointRadius As Double? = Nothing
				Dim pointBreakthrough As Boolean? = Nothing
				Dim pointComments As String = String.Empty

				If TryParseCoordinate(sPart(csvPointXLocation), xPoint) = False Then
					Throw New UU_IO.AbstractRingReader.RingReaderException("Unable to cast value to double. Value = ")
				End If
				If TryParseCoordinate(sPart(csvPointYLocation), yPoint) = False Then
					Throw New UU_IO.AbstractRingReader.RingReaderException("Unable to cast value to double. Value = ")
				End If
				If TryParseCoordinate(sPart(csvPointZLocation), zPoint) = False Then
					Throw New UU_IO.AbstractRingReader.RingReaderException("Unable to cast value to double. Value = ")
				End If
				' A bad radius does not reject the row. The point is still stored, and a warning
				' is added after the merge.
				If csvPointRadiusLocation >= 0 AndAlso csvPointRadiusLocation < sPart.Count Then
					If String.IsNullOrEmpty(sPart(csvPointRadiusLocation)) = False Then
						Dim dNum As Double
						If TryParseCoordinate(sPart(csvPointRadiusLocation), dNum) = True Then
							pointRadius = dNum
						Else
							bPointParsingQuestion = True
						End If
					End If
				End If
				If csvPointBreakthroughLocation >= 0 AndAlso csvPointBreakthroughLocation < sPart.Count Then
					Dim pointBreakthroughStr = sPart(csvPointBreakthroughLocation)
					If String.IsNullOrEmpty(pointBreakthroughStr) = False Then
						' Only "true" or "false", in any case, are accepted, so CBool never sees a
						' value it can't convert. Values such as "1" or "yes" flag a warning
						' instead.
						If String.Equals(pointBreakthroughStr, "true", StringComparison.InvariantCultureIgnoreCase) OrElse String.Equals(pointBreakthroughStr, "false", StringComparison.InvariantCultureIgnoreCase) Then
							pointBreakthrough = CBool(pointBreakthroughStr)
						Else
							bFaultyBreakthrough = True
						End If
					End If
				End If
				If commentsLocation >= 0 AndAlso commentsLocation < sPart.Count Then
					pointComments = sPart(commentsLocation)
				End If

				Dim pt = New Point3(xPoint, yPoint, zPoint)

				' The first row for a ring creates both dictionary levels. Later rows append the
				' point, and only non-empty optional values overwrite the stored ones.
				If resDict.ContainsKey(ringName) Then
					If resDict(ringName).ContainsKey(holeName) = False Then
						resDict(ringName).Add(holeName, New SurveyedPoint)
					End If
					resDict(ringName)(holeName).Coordinates.Add(pt)
					If pointBreakthrough IsNot Nothing Then
						resDict(ringName)(holeName).Breakthrough = CBool(pointBreakthrough)
					End If
					If pointRadius IsNot Nothing Then
						resDict(ringName)(holeName).Radius = CDbl(pointRadius)
					End If
					If String.IsNullOrEmpty(pointComments) = False Then
						resDict(ringName)(holeName).Comments = pointComments
					End If
				Else
					Dim dict = New Dictionary(Of String, SurveyedPoint)
					Dim ptLine = New SurveyedPoint
					ptLine.Coordinates.Add(pt)
					If pointBreakthrough IsNot Nothing Then ptLine.Breakthrough = CBool(pointBreakthrough)
					If pointRadius IsNot Nothing Then ptLine.Radius = CDbl(pointRadius)
					If String.IsNullOrEmpty(pointComments) = False Then ptLine.Comments = pointComments
					dict.Add(holeName, ptLine)
					resDict.Add(ringName, dict)
				End If
				' Warnings are added after the point is stored, so they report rows that were kept
				' with a missing value.
				If bPointParsingQuestion = True Then
					Warnings.Add(String.Format("Unable to cast value to double for ring: {0}, hole: {1}", ringName, holeName))
				End If
				If bFaultyBreakthrough = True Then
					Warnings.Add(String.Format("Unable to cast value to boolean for ring: {0}, hole: {1}", ringName, holeName))
				End If
			Loop

			Return resDict
		End Function

		Private Function DictToHoleRings(resDict As Dictionary(Of String, Dictionary(Of String, SurveyedPoint))) As List(Of Ring)
			' Callers pass the result of StreamIntoMemory, which is never Nothing, so this only
			' guards other callers.
			If resDict Is Nothing Then Throw New ReadOnlyException("Missing dictionary")

			Dim res = New List(Of Ring)
			For Each ringLine In resDict.Keys
				Dim newRing = New Ring(ringLine)
				For Each holeLine In resDict(ringLine).Keys
					' A hole needs at least two points to form a polyline. A single-point hole is
					' dropped with a warning.
					If resDict(ringLine)(holeLine).Coordinates.Count > 1 Then
						Dim newHole = HoleFactory.NewHoleFromPolyline(holeLine, resDict(ringLine)(holeLine).Coordinates, resDict(ringLine)(holeLine).Radius, resDict(ringLine)(holeLine).Breakthrough, resDict(ringLine)(holeLine).Comments, True)
						newRing.Holes.Add(newHole)
					Else
						_warnings.Add(String.Format("Ring: {0} Hole: {1} has < 2 points, ignoring this line", ringLine, holeLine))
					End If
				Next
				' A ring whose holes were all dropped is not returned; it only leaves a warning.
				If newRing.Holes Is Nothing OrElse newRing.Holes.Count = 0 Then
					_warnings.Add(String.Format("No new holes found in ring: {0}", ringLine))
				Else
					res.Add(newRing)
				End If
			Next
			Return res
		End Function

		Public Overrides Sub Load(fileName As String)
			' Copies are taken before any change, so that the catch block can put both lists back
			' as they were.
			Dim lTmpFileContents = New List(Of SurveyedFileContents)(_fileContents)
			Dim lTmpRings = New List(Of Ring)(_rings)

			Try
				MyBase.CheckInitialFile(fileName)
				Dim resDict As Dictionary(Of String, Dictionary(Of String, SurveyedPoint)) = Nothing
				Using fs = New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
					' The stream is decoded as UTF-8, and a leading byte order mark is still
					' detected and skipped by StreamReader.
					Dim utf8 = New System.Text.UTF8Encoding(False)
					Using sr As New IO.StreamReader(fs, utf8)
						' The header must be read first, because StreamIntoMemory uses the column
						' indexes it sets.
						ReadHeaderLine(sr)
						resDict = StreamIntoMemory(sr)
					End Using
				End Using
				Dim newRings = DictToHoleRings(resDict)
				' New rings are appended to rings already loaded, so calling Load on several files
				' builds up one list.
				If newRings IsNot Nothing AndAlso newRings.Count > 0 AndAlso _rings IsNot Nothing Then
					_rings.AddRange(newRings)
				End If
			Catch ex As Exception
				_fileContents = lTmpFileContents
				_rings = lTmpRings
				' Only the message is kept, so the original exception type and stack trace are not
				' passed on to the caller.
				Throw New UU_IO.AbstractRingReader.RingReaderException(ex.Message)
			End Try
		End Sub

#End Region

	End Class

#Region "SurveyedHoleHelper"

	Public NotInheritable Class SurveyedHoleHelper

		''' <summary>
		''' Moves every hole of zero length out of r.Holes into r.UnDrilledHoles. A clone is moved,
		''' not the original object.
		''' </summary>
		Public Shared Sub SeparateUnDrilledHoles(r As Ring)
			Dim driftHoles = New List(Of Hole)

			' Matches are collected first and removed afterwards, so r.Holes is not changed while
			' it is being enumerated.
			For Each candidateHole In r.Holes
				If candidateHole.length = 0 Then
					driftHoles.Add(candidateHole)
				End If
			Next

			For Each driftHole In driftHoles
				r.Holes.Remove(driftHole)
				Dim driftClone = driftHole.Clone
				Dim dtCreated As Date? = driftClone.Surveyed.Details.DateCreated
				' A moved hole without a creation date gets the current UTC time, so every
				' un-drilled hole added here has a date.
				If dtCreated Is Nothing Then
					driftClone.Surveyed.Details.DateCreated = Date.UtcNow
				End If
				r.UnDrilledHoles.Add(driftClone)
			Next
		End Sub

	End Class

#End Region

End Namespace
