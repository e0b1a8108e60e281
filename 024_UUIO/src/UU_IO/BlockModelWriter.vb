' Writes a BlockModel as a Datamine binary file: the constructor fixes the field layout and the
' record count, and each writeNextRecord call emits one block. A cursor (iX, iY, iZ) walks the
' Entries grid with Z fastest and skips empty cells. A Double() cell yields one full-size block,
' and a list cell yields one record per child, tracked by mCurrentChild. The columns chosen in
' GetFields must match the write order in writeNextRecord.
Imports System.IO
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace UU_IO
Public Class BlockModelWriter

	Inherits DatamineWriter

	Private mBlockModel As BlockModel

	Public Sub New(fileName As String, model As BlockModel)
		MyBase.New(fileName)
		' This must come before the next two calls, because they read mBlockModel rather than
		' their parameter.
		mBlockModel = model
		mFields = GetFields(model)
		mNumRecords = GetRecordCount(model)
	End Sub


#Region "Overrides"

	Dim mFields() As DMField
	Protected Overrides ReadOnly Property Fields As DMField()
		Get
			Return mFields
		End Get
	End Property

	Private iX, iY, iZ As Integer

	''' <summary>
	''' Kept across calls so that one list cell can span several records; NextEntry resets it to 0.
	''' </summary>
	Private mCurrentChild As Integer

	Dim mNumRecords As Integer

	Protected Overrides ReadOnly Property RecordCount As Integer
		Get
			Return mNumRecords
		End Get
	End Property

	Protected Overrides Sub writeNextRecord(writer As System.IO.BinaryWriter)

		Dim entry As BlockModel.BlockModelEntry = Nothing
		Dim Index As Integer
		Dim ChildList As List(Of BlockModel.BlockModelEntry) = Nothing
		Dim item As Object
		Dim values As Double()

		entry = Nothing
		item = mBlockModel.Entries(iX, iY, iZ)
		' The loop stops only at a filled cell, so calls must not exceed RecordCount.
		Do While item Is Nothing
			NextEntry()
			item = mBlockModel.Entries(iX, iY, iZ)
		Loop

		' Z varies fastest, as in NextEntry: with NY = 4 and NZ = 5, cell (2, 1, 3) gives 40 + 5 +
		' 3 = 48. All children of one cell share this index.
		Index = mBlockModel.NY * mBlockModel.NZ * iX + mBlockModel.NZ * iY + iZ

		values = TryCast(item, Double())
		If values IsNot Nothing Then
			entry = CreateEntry(iX, iY, iZ, values, mBlockModel)
			NextEntry()
		Else
			ChildList = TryCast(item, List(Of BlockModel.BlockModelEntry))

			If ChildList IsNot Nothing Then
				entry = ChildList(mCurrentChild)
			End If

			mCurrentChild += 1

			If mCurrentChild = ChildList.Count Then
				NextEntry()
			End If
		End If

		writer.Write(CDbl(Index))

		'Position
		writer.Write(CDbl(entry.Center.x))
		writer.Write(CDbl(entry.Center.y))
		writer.Write(CDbl(entry.Center.z))

		' Sizes are written only when there are child entries, which is the case where GetFields
		' gives them columns 5 to 7.
		If mBlockModel.ChildEntryCount > 0 Then

			'Size
			writer.Write(entry.Size.x)
			writer.Write(entry.Size.y)
			writer.Write(entry.Size.z)
		End If

		For i As Integer = 0 To mBlockModel.ValueDescriptions.Count - 1
			writer.Write(CDbl(entry.Values(i)))
		Next

	End Sub


	Private Function CreateEntry(x As Integer, y As Integer, z As Integer, values As Double(), model As BlockModel) As BlockModel.BlockModelEntry

		If model Is Nothing OrElse x < 0 OrElse y < 0 OrElse z < 0 OrElse values Is Nothing Then
			Return Nothing
		End If

		' Origin (100, 200, 0), size (10, 10, 5) and cell (2, 0, 1) give center (125, 205, 7.5).
		Dim BlockCenter As Point3 = model.Origin + 0.5 * model.DefaultSize + New Vector3(model.DefaultSize.x * x, model.DefaultSize.y * y, model.DefaultSize.z * z)
		Return New BlockModel.BlockModelEntry(BlockCenter, model.DefaultSize, values)

	End Function

	Private Function GetFields(model As BlockModel) As DMField()

		If model Is Nothing Then Return Nothing

		Dim fieldList As New List(Of DMField)

		' Columns 1 to 4 hold the index and the center, which are written first in each record.
		fieldList.Add(New DMField(True, NAME_SUBCODE, 1, 1, 0))

		fieldList.Add(New DMField(True, NX_SUBCODE, 2, 1, 0))
		fieldList.Add(New DMField(True, NY_SUBCODE, 3, 1, 0))
		fieldList.Add(New DMField(True, NZ_SUBCODE, 4, 1, 0))

		' With no child entries, the size fields take column 0 and hold the rounded default size
		' as a constant, and values start at column 5 instead of 8.
		Dim variable As Boolean = (mBlockModel.ChildEntryCount = 0)

		fieldList.Add(New DMField(True, SIZE_X_SUBCODE, If(variable, 0, 5), 1, CInt(mBlockModel.DefaultSize.x)))
		fieldList.Add(New DMField(True, SIZE_Y_SUBCODE, If(variable, 0, 6), 1, CInt(mBlockModel.DefaultSize.y)))
		fieldList.Add(New DMField(True, SIZE_Z_SUBCODE, If(variable, 0, 7), 1, CInt(mBlockModel.DefaultSize.z)))

		For i As Integer = 0 To mBlockModel.ValueDescriptions.Count - 1
			fieldList.Add(New DMField(True, mBlockModel.ValueDescriptions(i), If(variable, i + 5, i + 8), 1, 0))
		Next

		fieldList.Add(New DMField(True, "", 0, 1, CInt(mBlockModel.Origin.x)))
		fieldList.Add(New DMField(True, "", 0, 1, CInt(mBlockModel.Origin.y)))
		fieldList.Add(New DMField(True, "", 0, 1, CInt(mBlockModel.Origin.z)))
		fieldList.Add(New DMField(True, "", 0, 1, mBlockModel.NX))
		fieldList.Add(New DMField(True, "", 0, 1, mBlockModel.NY))
		fieldList.Add(New DMField(True, "", 0, 1, mBlockModel.NZ))

		' Rotation fields and world-origin fields are added only for rotated models.
		If (Not mBlockModel.isRotated) Then
			Return fieldList.ToArray()
		End If

		fieldList.Add(New DMField(True, ANGLE1_SUBCODE, 0, 1, CInt(mBlockModel.ANGLE1)))
		fieldList.Add(New DMField(True, ANGLE2_SUBCODE, 0, 1, CInt(mBlockModel.ANGLE2)))
		fieldList.Add(New DMField(True, ANGLE3_SUBCODE, 0, 1, CInt(mBlockModel.ANGLE3)))
		fieldList.Add(New DMField(True, AXIS1_SUBCODE, 0, 1, mBlockModel.ROTAXIS1))
		fieldList.Add(New DMField(True, AXIS2_SUBCODE, 0, 1, mBlockModel.ROTAXIS2))
		fieldList.Add(New DMField(True, AXIS3_SUBCODE, 0, 1, mBlockModel.ROTAXIS3))

		fieldList.Add(New DMField(True, "", 0, 1, CInt(mBlockModel.MODEL_ORIGIN_IN_WORLD.x)))
		fieldList.Add(New DMField(True, "", 0, 1, CInt(mBlockModel.MODEL_ORIGIN_IN_WORLD.y)))
		fieldList.Add(New DMField(True, "", 0, 1, CInt(mBlockModel.MODEL_ORIGIN_IN_WORLD.z)))

		Return fieldList.ToArray()

	End Function

	''' <summary>
	''' With NY = 2 and NZ = 3, the cursor advances from (0, 1, 2) to (1, 0, 0).
	''' </summary>
	Private Sub NextEntry()

		iZ += 1

		If iZ = mBlockModel.NZ Then
			iZ = 0
			iY += 1
		End If

		If iY = mBlockModel.NY Then
			iY = 0
			iX += 1
		End If

		mCurrentChild = 0

	End Sub

	Private Function GetRecordCount(model As BlockModel) As Integer

		Dim counter As Integer = 0

		' Counts each Double() cell once and each child list by its length, the same cells that
		' writeNextRecord consumes.
		For Each item As Object In mBlockModel.Entries

			If item Is Nothing Then
				Continue For
			ElseIf TypeOf item Is Double() Then
				counter += 1
			Else
				Dim childList As List(Of BlockModel.BlockModelEntry) = TryCast(item, List(Of BlockModel.BlockModelEntry))
				If childList IsNot Nothing Then
					counter += childList.Count
				End If
			End If

		Next

		Return counter

	End Function

#End Region
End Class
End Namespace
