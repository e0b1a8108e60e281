' Reads a DXF LINE entity into a start point and an end point on the entity's layer. It then
' builds a Line geometry from them, converting both ends when a unit converter is given.
' IsLineStart lets a reader recognise the token where such an entity begins.
Imports UU_IO.DXF.Entities
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.DXF.Entities

    Public Class DXFLine
        Inherits DXFEntity

        Public Const LINE_START_NAME As String = "LINE"

        Public Const START_X_NAME As Integer = 10
        Public Const START_Y_NAME As Integer = 20
        Public Const START_Z_NAME As Integer = 30
        Public Const END_X_NAME As Integer = 11
        Public Const END_Y_NAME As Integer = 21
        Public Const END_Z_NAME As Integer = 31

        Public Sub New(reader As DXFTokenReader)
            MyBase.New(reader)
            ' Unlike the origin in DXFInsert, no default is supplied here, so either end keeps
            ' whatever PointAt returns for an absent code.
            StartPoint = PointAt(START_X_NAME, Layer)
            EndPoint = PointAt(END_X_NAME, Layer)
        End Sub

        Public Property StartPoint As Point3D

        Public Property EndPoint As Point3D

        ''' <summary>
        ''' Both points must be set, because a Nothing end raises NullReferenceException here.
        ''' </summary>
        Public Function ToPoint3List() As List(Of Point3)
            Return New List(Of Point3) From {StartPoint.ToPoint3(), EndPoint.ToPoint3()}
        End Function

        Public Overrides Function GetGeometry(unitConverter As UnitConverter) As GeometricEntity
            Dim newStartPoint As Point3D = StartPoint
            Dim newEndPoint As Point3D = EndPoint

            If unitConverter IsNot Nothing Then
                newStartPoint = ConvertPointToProperUnit(newStartPoint, unitConverter)
                newEndPoint = ConvertPointToProperUnit(newEndPoint, unitConverter)
            End If

            Return New Geometry.Line(Layer, newStartPoint, newEndPoint)
        End Function

        ''' <summary>
        ''' Group code 0 carries the entity type in DXF, so a 0 with the value "LINE" marks the
        ''' start of a line entity.
        ''' </summary>
        Public Shared Function IsLineStart(token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return IsGroupCodeAndValue(0, LINE_START_NAME, token)
        End Function

    End Class


End Namespace
