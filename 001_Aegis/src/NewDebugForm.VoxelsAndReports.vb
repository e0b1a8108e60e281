' Drives debug buttons on the form: mesh preview and voxelize hide the form, start the shared
' SelectMeshState and finish in a handler attached to sm.StateEnded, while other buttons open
' separate forms or list report sizes. Each selection handler detaches itself, so one click wires
' one callback for one selection round. Select_All_Reports walks scenarios, ring sets and blasts,
' rehydrates every binary report and writes one semicolon-separated line per report item. Byte
' sizes come from serializing the report, page or item into a MemoryStream, and the rehydrated
' reports are disposed once the text is built.
Imports System.IO
Imports System.Text
Imports UU_CAD
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI
Imports System.ComponentModel
Imports UUBase.Extensions

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

#Region "Members"
    Private sm As StateManager
    Private viewport As CADViewportControl
#End Region

#Region "Methods"
    Private Sub btn_Preview_Click(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))

        ' Every button clears the panel first, so output from a previous action never stays beside
        ' the new one.
        panel_preview.Controls.Clear()

        ' Get a face
        SelectMeshState.getInstance.SelectionSet.Clear()
        ' The state is a shared singleton, so its selection is cleared and its prompt reset before
        ' reuse; a stale selection would otherwise reach the end handler.
        SelectMeshState.getInstance.Message = My.Resources.Aegis_ComboboxAction_PreviewModel
        sm.BeginState(SelectMeshState.getInstance())

        ' The handler is added after BeginState and removed inside the handler. If it stayed
        ' attached, later state endings would run it again.
        AddHandler sm.StateEnded, AddressOf selectMeshToPreview_EndState
        viewport.Enabled = True

        ' The form stays hidden while the user picks in the viewport and is shown again by the end
        ' handler.
        Me.Visible = False
        Dim preview = New BasicDebugOutputControl()
        panel_preview.Controls.Add(preview)
    End Sub

    Private Sub selectMeshToPreview_EndState(ByVal state As UIState)
        ' The handler is only detached inside this branch, so while hasToggleFlagSet returns False
        ' it stays attached for the next state ending.
        If hasToggleFlagSet() Then
            Me.Visible = True

            RemoveHandler sm.StateEnded, AddressOf selectMeshToPreview_EndState

            Dim aegisSelections = SelectMeshState.getInstance.SelectionSet
            For Each msh In aegisSelections
                Dim mesh = TryCast(msh, CADMesh)
                ' Entries that are not CADMesh are skipped; each mesh is taken out of the
                ' project's collection while it is welded.
                If TypeOf msh Is CADMesh Then
                    _global.ActiveProject.CADMeshes.Remove(mesh)
                    Try
                        mesh.Weld()
                    Catch ex As Exception

                    Finally
                        ' Re-adding in Finally puts the mesh back even when Weld throws, and that
                        ' exception is swallowed.
                        _global.ActiveProject.CADMeshes.Add(mesh)
                    End Try
                End If
            Next
        End If
    End Sub

    Private Sub btn_voxelize_Click(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()

        ' Get a face
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = My.Resources.Aegis_ComboboxAction_VoxelizeModel
        ' Limits the pick to one mesh, which is why the end handler reads only index 0. The
        ' setting stays on the shared singleton for later uses.
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        sm.BeginState(SelectMeshState.getInstance())

        AddHandler sm.StateEnded, AddressOf selectMeshToVoxelize_EndState
        viewport.Enabled = True

        Me.Visible = False
    End Sub

    Private Sub selectMeshToVoxelize_EndState(ByVal state As UIState)
        RemoveHandler sm.StateEnded, AddressOf selectMeshToVoxelize_EndState

        ' Reads the first selected entry, so at least one mesh must be in the selection set when
        ' the state ends.
        Dim mesh = SelectMeshState.getInstance.SelectionSet(0)
        Dim voxelize = New VoxelizeMeshForm(_global, mesh)
        qty(voxelize)

        Me.Visible = True
    End Sub

    Private Sub btn_pVoxelize_Click(sender As Object, e As EventArgs)
        Dim pVoxelize As PrototypeVoxelizeMeshForm

        qtz(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()

        ' The prototype form receives the viewport itself; no selection state is started here.
        pVoxelize = New PrototypeVoxelizeMeshForm(_global, viewport)
        qty(pVoxelize)
    End Sub

    Private Sub btn_Select_Click(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()

        Select_All_Reports()
    End Sub

#Region "selection helpers"

    Private Function selection_join(array As String(), c As Char) As String
        Return String.Join(c, array)
    End Function

    ''' <summary>
    ''' Writes nothing if the debugging flag is off or the report is Nothing or empty. Pages are
    ''' numbered from 1 in iteration order, and the report's total size and page count are repeated
    ''' on every line.
    ''' </summary>
    Private Sub selection_joinBinaryReportStats(prefix As String, rpt As Report, c As Char, builder As StringBuilder)
        If FlagManager.IsActive(PreviewFeatureFlags.DebuggingTools) Then
            If Not IsNothing(rpt) Then
                If rpt.Count <> 0 Then
                    Dim size As String = selection_getBinaryReportSize(rpt).ToString
                    Dim thing As String = rpt.Count.ToString
                    Dim i As Integer = 1
                    For Each item As ReportPage In rpt
                        selection_joinBinaryReportPageStats(prefix, size, thing, i.ToString, item, c, builder)
                        i += 1
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emits one line per item: prefix, report size, page count, page index, page size, item name
    ''' and item size. For a prefix "S1/R7", a 1200-byte report with 2 pages, a first page of 700
    ''' bytes and an item "Grid" of 300 bytes, the line is "S1/R7;1200;2;1;700;Grid;300".
    ''' </summary>
    Private Sub selection_joinBinaryReportPageStats(prefix As String, parent As String, reportCount As String, thisReportItemIndex As String, page As ReportPage, c As Char, builder As StringBuilder)
        If FlagManager.IsActive(PreviewFeatureFlags.DebuggingTools) Then
            If Not IsNothing(page) AndAlso page.Count <> 0 Then
                Dim size As String = selection_getBinaryReportPageSize(page).ToString
                Dim thing As String = page.Count.ToString

                For Each item As IReportItem In page
                    builder.AppendLine(selection_join({prefix, parent, reportCount, thisReportItemIndex, size, item.ItemName, selection_getBinaryReportItemSize(item).ToString}, c))
                Next

            End If
        End If
    End Sub

    Private Sub Select_All_Reports()

        If FlagManager.IsActive(PreviewFeatureFlags.DebuggingTools) Then
            Dim preview = New BasicDebugOutputControl()
            panel_preview.Controls.Add(preview)

            Dim _reports As New List(Of Report)
            Dim sb = New StringBuilder
            ' Character to separate the values in each line.
            Dim lineDelimiter As Char = ";"c
            ' Character to separate the parts of a report's path.
            Dim valueDelimiter As Char = "/"c
            ' The header is written once, before any report lines.
            sb.AppendLine(String.Join(lineDelimiter, New String() {"ScenarioID", "RingSetID", "BlastID", "ReportID", "ReportName", "ReportItemName", "ReportPageSizeInBytes"}))
            For Each currentScenario In _global.ActiveProject.Scenarios
                Dim scenarioId As String = currentScenario.ID
                ' Looking into scenarios, ringsets, blasts

                For Each reportHandle In currentScenario.BinaryReports
                    ' Each rehydrated report is kept in _reports so it can be disposed after all
                    ' sizes are measured.
                    Dim rep As Report = reportHandle.RehydrateReport()
                    _reports.Add(rep)
                    Dim ReportId As String = rep.ID

                    ' Scenario-level reports get the two-part path scenario/report, while ring set
                    ' and blast reports get three parts. Reports held directly on the project are
                    ' not listed here.
                    selection_joinBinaryReportStats(selection_join({scenarioId, ReportId}, valueDelimiter), rep, lineDelimiter, sb)
                Next

                For Each currentRingSet In currentScenario.RingSets
                    Dim ringSetId As String = currentRingSet.ID
                    For Each reportHandle In currentRingSet.BinaryReports
                        Dim rep As Report = reportHandle.RehydrateReport()
                        _reports.Add(rep)
                        Dim ReportId As String = rep.ID

                        selection_joinBinaryReportStats(selection_join({scenarioId, ringSetId, ReportId}, valueDelimiter), rep, lineDelimiter, sb)

                    Next
                Next

                For Each currentBlast In currentScenario.Blasts
                    Dim blastId As String = currentBlast.Id
                    For Each reportHandle In currentBlast.BinaryReports
                        Dim rep As Report = reportHandle.RehydrateReport()
                        _reports.Add(rep)
                        Dim ReportId As String = rep.ID

                        selection_joinBinaryReportStats(selection_join({scenarioId, blastId, ReportId}, valueDelimiter), rep, lineDelimiter, sb)
                    Next
                Next
            Next

            ' The text box is filled once, after every report has been processed.
            preview.RichTextBox1.Text = sb.ToString
            ' Disposal comes last because the size helpers serialize these reports while the lines
            ' are built.
            _reports.DisposeItemsAndClearList()
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' The size is the byte length of a full serialization in the current release format. Report,
    ''' page and item sizes are each serialized separately, so one report is written several times.
    ''' </summary>
    Private Function selection_getBinaryReportSize(rpt As Report) As Long
        Using ms As New MemoryStream
            rpt.Write(ms, calmeZo.Aegis.Base.Versions.Releases.Current)
            Return ms.Length
        End Using
    End Function

    Private Function selection_getBinaryReportPageSize(page As ReportPage) As Long
        Using ms As New MemoryStream
            page.WriteToStream(ms, calmeZo.Aegis.Base.Versions.Releases.Current)
            Return ms.Length
        End Using
    End Function

    Private Function selection_getBinaryReportItemSize(item As IReportItem) As Long
        Using ms As New MemoryStream
            item.writeToStream(ms, calmeZo.Aegis.Base.Versions.Releases.Current)
            Return ms.Length
        End Using
    End Function

    Private Sub btn_Delete_Click(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()

        Dim _rpt = New ProjectReportsManager(_global)
        qty(_rpt)
    End Sub

#Region "Tree"
    Private Sub btn_Tree_Click(sender As Object, e As EventArgs)
        qtz(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()

        PopulateTreeView()
    End Sub

#End Region

    ''' <summary>
    ''' HelperFunction to get Report, ScenarioBinaryReport, RingSetBinaryReport, BlastBinaryReport
    ''' </summary>
    Private Function _getAllReports() As List(Of Report)
        ' Collects report handles from the project, its scenarios, their ring sets and their
        ' blasts, then rehydrates them all. The returned reports are not disposed here.
        Dim allReportsHandle As New List(Of BinaryReport)
        allReportsHandle.AddRange(_global.ActiveProject.BinaryReports)
        For Each currentScenario In _global.ActiveProject.Scenarios
            allReportsHandle.AddRange(currentScenario.BinaryReports)
            For Each currentRingSet In currentScenario.RingSets
                allReportsHandle.AddRange(currentRingSet.BinaryReports)
            Next
            For Each currentBlast In currentScenario.Blasts
                allReportsHandle.AddRange(currentBlast.BinaryReports)

            Next
        Next
        Dim allFullReport As New List(Of Report)
        For Each reportHandle In allReportsHandle
            allFullReport.Add(reportHandle.RehydrateReport())
        Next
        Return allFullReport
    End Function

End Class
