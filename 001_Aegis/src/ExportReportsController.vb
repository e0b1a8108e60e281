' Exports every stored report in a project tree to one folder, visiting the project first, then
' each scenario followed by that scenario's ring sets and blasts. ExportAllReports does the walk,
' and VB overload resolution picks the ExportReports variant from the static type of the report's
' owner. Each variant rehydrates a report, writes its table data to the folder, and then writes
' hole-table and ring-view data to a path built from the report's name. Ring set and blast reports
' export only when their My.Settings flags are set.
Imports System.Collections.ObjectModel
Imports System.IO
Imports UU.ProjectTree

Public Class ExportReportsController

    ''' <summary>
    ''' A null project or an empty folder returns silently without exporting anything.
    ''' </summary>
    Public Shared Sub ExportAllReports(ByVal project As Project, ByVal folder As String)
        If project Is Nothing OrElse String.IsNullOrEmpty(folder) Then Return

        ' Project-level reports go first, with no scenario, ring set or blast context.
        ExportReports(project.BinaryReports, project, folder)
        For Each sce As Scenario In project.Scenarios
            ExportReports(sce.BinaryReports, sce, folder)

            For Each set1 As RingSet In sce.RingSets
                ExportReports(set1.BinaryReports, set1, folder)
            Next

            For Each bk As Blast In sce.Blasts
                ExportReports(bk.BinaryReports, bk, folder)
            Next
        Next
    End Sub

    Private Shared Sub ExportReports(ByVal reports As ObservableCollection(Of BinaryReport), ByVal sce As Scenario, ByVal folder As String)
        If reports Is Nothing OrElse reports.Count = 0 Then Return
        For Each rpt As BinaryReport In reports
            Dim report As Report = rpt.RehydrateReport()
            ' Export calls take the folder followed by the project, scenario, ring set and blast,
            ' with Nothing for any level that does not apply.
            report.ExportTableData(folder, sce.Project, sce, Nothing, Nothing, False, True)
            ' The report name is combined with the folder, so each report's hole-table and
            ' ring-view output goes to its own path.
            report.ExportHoleTableAndRingViewData(Path.Combine(folder, String.Format("{0}", rpt.Name)), sce.Project, sce, Nothing, Nothing, True)
        Next
    End Sub
    Private Shared Sub ExportReports(ByVal reports As ObservableCollection(Of BinaryReport), ByVal prj As Project, ByVal folder As String)
        If reports Is Nothing OrElse reports.Count = 0 Then Return
        For Each rpt As BinaryReport In reports
            Dim report As Report = rpt.RehydrateReport()
            report.ExportTableData(folder, prj, Nothing, Nothing, Nothing, False, True)
            report.ExportHoleTableAndRingViewData(Path.Combine(folder, String.Format("{0}", rpt.Name)), prj, Nothing, Nothing, Nothing, True)
        Next
    End Sub
    Private Shared Sub ExportReports(ByVal reports As ObservableCollection(Of BinaryReport), ByVal sce As RingSet, ByVal folder As String)
        ' LicLevel22 must be True for any ring set report to export; otherwise they are skipped
        ' without error.
        If My.Settings.LicLevel22 AndAlso reports IsNot Nothing AndAlso reports.Count <> 0 Then
            For Each rpt As BinaryReport In reports
                Dim rep As Report = rpt.RehydrateReport()
                rep.ExportTableData(folder, sce.Scenario.Project, sce.Scenario, sce, Nothing, False, True)
                rep.ExportHoleTableAndRingViewData(Path.Combine(folder, String.Format("{0}", rpt.Name)), sce.Scenario.Project, sce.Scenario, sce, Nothing, True)
            Next
        End If
    End Sub
    Private Shared Sub ExportReports(ByVal reports As IEnumerable(Of BinaryReport), ByVal sce As Blast, ByVal folder As String)
        ' This follows the ring set pattern but is gated by LicLevel66, and the blast fills the
        ' fifth argument while the ring set slot stays Nothing.
        If My.Settings.LicLevel66 AndAlso reports IsNot Nothing AndAlso reports.Count <> 0 Then
            For Each rpt As BinaryReport In reports
                Dim rep As Report = rpt.RehydrateReport()
                rep.ExportTableData(folder, sce.Scenario.Project, sce.Scenario, Nothing, sce, False, True)
                rep.ExportHoleTableAndRingViewData(Path.Combine(folder, String.Format("{0}", rpt.Name)), sce.Scenario.Project, sce.Scenario, Nothing, sce, True)
            Next
        End If
    End Sub

End Class
