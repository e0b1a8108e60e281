Imports UUBase.Common.Math.Units.Length
Imports UU_IO.Datamine.Readers

''' <summary>
''' Represents a mesh threaded file read operation.
''' </summary>
Public Class DatamineMeshFileImporter
    Inherits WireframeFileImporter

    Private _stlFileName As String
    Private _dtmPath As String

    ''' <summary>An importer of a Datamine wireframe: its triangle file and its point file.</summary>
    Public Sub New(triangleFile As String, pointFile As String, fileUnits As UUBase.Common.Math.Units.Length.Unit)
        MyBase.New(pointFile, fileUnits)
        _dtmPath = triangleFile
        _stlFileName = pointFile
    End Sub

    ''' <summary>
    ''' Runs when the BG thread starts.
    ''' </summary>
    ''' <param name="e">Info on the operation.</param>
    Protected Overrides Sub OnDoWork(e As System.ComponentModel.DoWorkEventArgs)
        MyBase.OnDoWork(e)
        Dim converter As UUBase.Common.Math.Units.UnitConverter = Nothing
        ' As with DXF, a converter is created only for files whose units are not meters.
        If FileUnits <> UUBase.Common.Math.Units.Length.Unit.Meters Then
            converter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meters, FileUnits)
        End If

        Dim reader As DataMineMeshReader = New DataMineMeshReader(_stlFileName, _dtmPath, converter)
        AddHandler reader.ReportProgress, AddressOf OnReaderReportProgress

        Try
            reader.read()
            ' If read throws, Meshes keeps its previous value and the error is passed on to the caller.
            Me.Meshes = reader.meshes
        Catch ex As Exception
            Throw
        Finally
            ' Runs after both success and a read failure.
            RemoveHandler reader.ReportProgress, AddressOf OnReaderReportProgress
        End Try

    End Sub

    Private Sub OnReaderReportProgress(ByVal a As Integer)
        ReportProgress(a)
    End Sub

    ''' <summary>
    ''' Two importers are equal when both the STL file name and the DTM path match, ignoring case
    ''' under the current culture.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If TypeOf obj IsNot DatamineMeshFileImporter Then Return False
        Dim other As DatamineMeshFileImporter = obj
        Return String.Compare(_stlFileName, other._stlFileName, StringComparison.CurrentCultureIgnoreCase) = 0 AndAlso
               String.Compare(_dtmPath, other._dtmPath, StringComparison.CurrentCultureIgnoreCase) = 0
    End Function


End Class
