' Reads a Datamine file through the base reader, then turns each data record into a WireframePoint
' keyed by its point number. Read runs the base read first so Fields and DataRecords are filled.
' IsPointsFile then records where the XC, YC, ZC and PTNUM columns sit in the shared column map,
' and ParseRecords uses those positions to index each record. A file without all four columns
' raises an ArgumentException.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports UU_IO.Datamine.Structures
Imports UU_IO.Datamine.MiscEnums

Namespace UU_IO.Datamine.Readers

  Public Class WireframePointsFileReader
    Inherits DatamineFileReader

#Region "Private Class Data"

    'define the column id's for the file
    '-----------------------------------
    Private Class ColumnIDs
      ' Wireframe Points File
      Public Property X As Integer
      Public Property Y As Integer
      Public Property Z As Integer
      Public Property Id As Integer
      Public Property Type As Integer
    End Class

    ''' <summary>
    ''' Column positions set by IsPointsFile and read by ParseRecords, so ParseRecords depends on
    ''' IsPointsFile having run first.
    ''' </summary>
    Private _columnIds As ColumnIDs

#End Region

#Region "Public Class Properties"

    ''' <summary>
    ''' Gets or sets the points in the file indexed by their point id
    ''' </summary>
    ''' <value>The collection of points</value>
    Public Property Points As Dictionary(Of Integer, WireframePoint)

#End Region

#Region "Public Methods"

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal file_name As String)
      MyBase.New(file_name)
    End Sub

    Public Overrides Sub Read()
      MyBase.Read()

      'if its a wireframe points file, parse the records accordingly
      If IsPointsFile() Then
        ParseRecords()
      Else
        Throw New ArgumentException(String.Format("The file {0} is not a wireframe points file.", FileName))
      End If
    End Sub

    Public Function IsPointsFile() As Boolean
      If Fields Is Nothing OrElse Fields.Count = 0 Then
        Return False
      End If

      ' The map is rebuilt on each call, so positions from an earlier file never carry over.
      _columnIds = New ColumnIDs()
      Dim found As Integer = 0
      Dim index As Integer = 0

      For Each field As DMFieldColumn In Fields
        ' Names are trimmed and compared ignoring case, so a field named " xc " still matches.
        If String.Compare(field.Name.Trim(), "XC", True) = 0 Then
          _columnIds.X = index
          found += 1
        ElseIf String.Compare(field.Name.Trim(), "YC", True) = 0 Then
          _columnIds.Y = index
          found += 1
        ElseIf String.Compare(field.Name.Trim(), "ZC", True) = 0 Then
          _columnIds.Z = index
          found += 1
        ElseIf String.Compare(field.Name.Trim(), "PTNUM", True) = 0 Then
          _columnIds.Id = index
          found += 1
        ElseIf String.Compare(field.Name.Trim(), "FIELD_TYPE", True) = 0 Then
          ' FIELD_TYPE is recorded but not counted, so it is optional.
          _columnIds.Type = index
        End If
        index += 1
      Next

      ' For fields XC, YC, ZC, PTNUM, FIELD_TYPE the count is 4, so the result is True.
      Return found = 4
    End Function

#End Region

#Region "Class Methods"

    Private Sub ParseRecords()
      ' With null or empty records, Points keeps whatever it held before.
      If DataRecords Is Nothing Then
        Return
      End If

      If DataRecords.Count = 0 Then
        Return
      End If

      Points = New Dictionary(Of Integer, WireframePoint)()

      For Each current As List(Of Object) In DataRecords
        Dim newX As Double = Convert.ToDouble(current(_columnIds.X))
        Dim newY As Double = Convert.ToDouble(current(_columnIds.Y))
        Dim newZ As Double = Convert.ToDouble(current(_columnIds.Z))
        ' The point number is read as a Double before ReaderMethods.CorrectOutOfRangeInteger turns
        ' it into the Integer key.
        Dim pointId As Integer = ReaderMethods.CorrectOutOfRangeInteger(Convert.ToDouble(current(_columnIds.Id)))
        Dim wireframePoint As WireframePoint = New WireframePoint(pointId, newX, newY, newZ)

        ' When point ids repeat, the first record wins and later ones are skipped.
        If Not Points.ContainsKey(wireframePoint.ID) Then
          Points.Add(wireframePoint.ID, wireframePoint)
        End If
      Next
    End Sub

#End Region

  End Class

End Namespace
