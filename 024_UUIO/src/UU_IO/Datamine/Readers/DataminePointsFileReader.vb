Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Linq
Imports UU_IO.Datamine.Structures

Namespace UU_IO.Datamine.Readers

  ''' <summary>
  ''' Loads a Datamine points file (the XPT, YPT, ZPT columns the point writer writes) into Points,
  ''' keyed by point id: the ID column's text where the file has one, else the record's number.
  ''' </summary>
  Public Class DataminePointsFileReader
    Inherits DatamineFileReader

    Private _x, _y, _z As Integer
    ' An alphanumeric field longer than a word stands as one column a word, under the same name.
    Private ReadOnly _id As New List(Of Integer)

    ''' <summary>
    ''' The points in the file indexed by their id; the first record of an id is kept.
    ''' </summary>
    Public Property Points As Dictionary(Of String, Point)

    Public Sub New(ByVal file_name As String)
      MyBase.New(file_name)
    End Sub

    Public Overrides Sub Read()
      MyBase.Read()
      If Not IsPointsFile() Then
        Throw New ArgumentException(String.Format("The file {0} is not a points file.", FileName))
      End If

      Points = New Dictionary(Of String, Point)()
      If DataRecords Is Nothing Then Return
      Dim number As Integer = 0
      For Each record As List(Of Object) In DataRecords
        number += 1
        Dim id As String = If(_id.Count = 0, number.ToString(), String.Concat(_id.Select(Function(i) Convert.ToString(record(i)))).Trim())
        If Points.ContainsKey(id) Then Continue For
        Points.Add(id, New Point() With {.Id = id,
                                         .X = Convert.ToDouble(record(_x)),
                                         .Y = Convert.ToDouble(record(_y)),
                                         .Z = Convert.ToDouble(record(_z))})
      Next
    End Sub

    ''' <summary>
    ''' Whether the file has the XPT, YPT and ZPT columns; notes their positions and the ID column's.
    ''' </summary>
    Public Function IsPointsFile() As Boolean
      _x = -1 : _y = -1 : _z = -1 : _id.Clear()
      If Fields Is Nothing Then Return False
      For index As Integer = 0 To Fields.Count - 1
        Select Case Fields(index).Name.Trim().ToUpperInvariant()
          Case "XPT" : _x = index
          Case "YPT" : _y = index
          Case "ZPT" : _z = index
          Case "ID" : _id.Add(index)
        End Select
      Next
      Return _x >= 0 AndAlso _y >= 0 AndAlso _z >= 0
    End Function

  End Class

End Namespace
