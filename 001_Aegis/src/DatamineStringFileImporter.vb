' Reads a Datamine string file on a background thread into 3D polyline paths and stores them in
' Strings. The caller sets FileName and FileUnits before starting the worker. Progress events from
' the reader are relayed as the worker's own progress. Two importers count as equal when their
' file names match.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UU_IO.Datamine.Readers
Imports UU_IO.Datamine


Public Class DatamineStringFileImporter

    Inherits System.ComponentModel.BackgroundWorker


    ''' <summary>
    ''' Equality rests only on FileName, compared with ordinal, case-sensitive String.Equals, so two
    ''' importers with no file name are equal and FilePath, Color and Name are ignored.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If TypeOf obj Is DatamineStringFileImporter Then
            Dim strObj As DatamineStringFileImporter = DirectCast(obj, DatamineStringFileImporter)
            If String.Equals(Me._FileName, strObj._FileName) Then
                Return True
            End If
            Return False
        End If
        Return False
    End Function


    Public Property FilePath As String


    Public Property FileName As String


    Public Property FileUnits As Length.Unit


    Public Property Color As System.Drawing.Color


    Public Property Name As String


    Public Property Strings As IEnumerable(Of PiecewiseLinearPath3)


    Protected Overrides Sub OnDoWork(e As System.ComponentModel.DoWorkEventArgs)
        MyBase.OnDoWork(e)
        Dim unitConv As UnitConverter = Nothing
        ' Metre files need no conversion, so the reader receives Nothing; any other unit gets a
        ' converter between metres and the file's unit.
        If Me.FileUnits <> Length.Unit.m Then
            unitConv = New LengthConverter(Length.Unit.m, Me.FileUnits)
        End If

        Dim reader As New StringReader(Me._FileName, unitConv)
        AddHandler reader.ReportProgress, AddressOf Me.ProgressHandler
        ' Any read failure leaves Strings as it was and is passed on as the worker's error.
        Try
            reader.Read()
            Me.Strings = reader.Strings

        Catch ex As Exception
            Throw
        Finally
            ' Detaching in Finally runs on both success and failure, so the reader keeps no
            ' reference back to this worker.
            RemoveHandler reader.ReportProgress, AddressOf Me.ProgressHandler
        End Try
    End Sub


    ''' <summary>
    ''' Forwards the reader's integer progress to the worker's ReportProgress, which raises
    ''' ProgressChanged for the caller.
    ''' </summary>
    Private Sub ProgressHandler(ByVal progress As Integer)
        ReportProgress(progress)
    End Sub

End Class
