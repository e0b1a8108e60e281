' Writes the lines to a Datamine string file through the UU_IO writer, passing a scale factor that
' selects the output units.
Imports UUBase.Common.Math.Units

Public Class ExportLinesToDM
    Inherits Aegis.ExportLinesBaseClass


    Private Const RING As String = "RING"
    Private Const HOLE As String = "HOLE"

    Public Sub New(lines As List(Of UU_CAD.CADLinearPath), file_name As String)
        MyBase.New(lines, file_name)
    End Sub

    Public Overrides Sub Export(is_metric As Boolean)


        If _Lines IsNot Nothing AndAlso _Lines.Count > 0 Then

            ' The factor is 1.0 for metric, otherwise the number of D_INCH units in one metre from
            ' Length.Convert; an empty list writes no file.
            Dim writer = New UU_IO.Datamine.Writers.DatamineStringWriter(_file_name, _Lines, If(is_metric, 1.0, Length.Convert(1.0, Length.Unit.METER, Length.Unit.D_INCH)))

            With writer

                .write()

            End With

        End If

    End Sub
End Class
