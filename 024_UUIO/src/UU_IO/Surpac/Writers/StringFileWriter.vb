Imports System.IO
Imports UUBase.Common.Math.Geometry

Namespace UU_IO.Surpac.Writers
    ''' <summary>
    ''' Writes paths to a Surpac string file: each path is a string of its own, numbered from 1 in
    ''' the order given, its attribute values written as the D fields of each point.
    ''' </summary>
    Public Class StringFileWriter

        ''' <summary>
        ''' A path and the attribute values written with its points.
        ''' </summary>
        Public Class StringContainer
            Public ReadOnly Property Path As PiecewiseLinearPath3
            Public ReadOnly Property Attributes As Dictionary(Of String, String)

            Public Sub New(path As PiecewiseLinearPath3, Optional attributes As Dictionary(Of String, String) = Nothing)
                Me.Path = path
                Me.Attributes = attributes
            End Sub
        End Class

        Private ReadOnly _fileName As String
        Private ReadOnly _strings As IEnumerable(Of StringContainer)
        Private ReadOnly _scaleFactor As Double

        Public Sub New(file_name As String, strings As IEnumerable(Of StringContainer), scale_factor As Double)
            _fileName = file_name
            _strings = strings
            _scaleFactor = scale_factor
        End Sub

        ''' <summary>
        ''' Replaces any file of that name.
        ''' </summary>
        Public Sub write()
            Dim document As New SurpacStringDocument(Path.GetFileName(_fileName)) With {.ScaleFactor = _scaleFactor}
            Dim string_number As Integer = 1
            For Each container As StringContainer In _strings
                Dim d_values As List(Of String) = If(container.Attributes Is Nothing, Nothing, container.Attributes.Values.ToList())
                Dim options As New SurpacStringRecordOption(String.Empty, string_number, d_values)
                document.AddLine(container.Path.points, options, String.Empty, String.Empty, String.Empty, String.Empty)
                string_number += 1
            Next
            File.WriteAllText(_fileName, document.ConstructDocument())
        End Sub

    End Class
End Namespace
