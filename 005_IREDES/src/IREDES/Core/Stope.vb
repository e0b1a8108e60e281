' Groups rings under one stope name; the drill stays Nothing until a caller sets it.
Imports UUBase.Common.Math.Geometry
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports IREDES.Core

Namespace IREDES.Core

    Public Class Stope

        Public ReadOnly Property Name As String
        Public ReadOnly Property Rings As List(Of Ring)
        Public Property Drill As Drill

        Public Sub New(name As String)
            _Name = name
            ' Starts empty; callers add rings through the read-only Rings list.
            _Rings = New List(Of Ring)
        End Sub

    End Class

End Namespace
