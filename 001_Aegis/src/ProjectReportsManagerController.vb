Imports Aegis.UIInterfaces

''' <summary>
''' The reports kept in a project, for the report manager: one entry per report of the project,
''' its scenarios, their ring sets and their blasts, with where it is kept, its page count and
''' its size; removing entries removes the reports from where they are kept.
''' </summary>
Public Class ProjectReportsManagerController

    ''' <summary>One report as the manager lists it.</summary>
    Public Class ReportInfo
        Public Sub New(owner As IBinaryReportsCollection, binaryReport As BinaryReport, path As String, reportType As String)
            Me.Owner = owner
            Me.BinaryReport = binaryReport
            Me.ReportName = path
            Me.ReportType = reportType
            Me.Report = binaryReport.RehydrateReport()
        End Sub

        Public ReadOnly Property Owner As IBinaryReportsCollection
        Public ReadOnly Property BinaryReport As BinaryReport
        ''' <summary>Where the report is kept and its name, e.g. "Scenario 1\Ring Set 2\Report".</summary>
        Public ReadOnly Property ReportName As String
        Public ReadOnly Property ReportType As String
        Public ReadOnly Property Report As Report

        Public ReadOnly Property PageCount As Integer
            Get
                Return If(Report Is Nothing, 0, Report.Count)
            End Get
        End Property

        ''' <summary>The size of the stored report in bytes.</summary>
        Public ReadOnly Property Size As Integer
            Get
                Return If(BinaryReport.Binary Is Nothing, 0, BinaryReport.Binary.Length)
            End Get
        End Property
    End Class

    Private ReadOnly _reportInfoObjects As New List(Of ReportInfo)

    Public Sub New(project As Project)
        If project Is Nothing Then Return
        Add(project, String.Empty, My.Resources.UI_Strings.str_Project)
        For Each scenario In project.Scenarios
            Add(scenario, scenario.ID, My.Resources.UI_Strings.str_Scenario)
            For Each ringSet In scenario.RingSets
                Add(ringSet, IO.Path.Combine(scenario.ID, ringSet.ID), My.Resources.UI_Strings.str_RingSet)
            Next
            For Each blast In scenario.Blasts
                Add(blast, IO.Path.Combine(scenario.ID, blast.Id), My.Resources.UI_Strings.str_Blast)
            Next
        Next
    End Sub

    Private Sub Add(owner As IBinaryReportsCollection, path As String, reportType As String)
        For Each binaryReport In owner.BinaryReports
            _reportInfoObjects.Add(New ReportInfo(owner, binaryReport, IO.Path.Combine(path, binaryReport.Name), reportType))
        Next
    End Sub

    Public ReadOnly Property ReportInfoObjects As List(Of ReportInfo)
        Get
            Return _reportInfoObjects
        End Get
    End Property

    ''' <summary>Removes the reports from where they are kept and from the list.</summary>
    Public Sub RemoveReports(items As IEnumerable(Of ReportInfo))
        For Each item In items.ToList()
            item.Owner.BinaryReports.Remove(item.BinaryReport)
            If item.Report IsNot Nothing Then item.Report.Dispose()
            _reportInfoObjects.Remove(item)
        Next
    End Sub

End Class
