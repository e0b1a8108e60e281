' Stops a process together with all of its descendants. Children are found by matching each
' running process's parent id, read through System.Management, against the current parent,
' recursing depth first. The collected processes are then killed in list order, deepest first.
Imports System.Management

''' <summary>
''' Stops a process together with every process started from it.
''' </summary>
Friend Class ProcessUtilities
    Public Shared Sub KillProcessTree(ByVal root_process As Process)
        If root_process Is Nothing Then Return
        Dim processes As New List(Of Process)
        ' The process list is captured once, so processes started after this point are not
        ' collected.
        CollectProcessTree(Process.GetProcesses(), root_process, processes)
        For Each proc As Process In processes
            Try
                ' A failed kill, such as on a process that has already exited, is ignored so the
                ' remaining processes are still attempted.
                proc.Kill()
            Catch ex As Exception
            End Try
        Next
    End Sub
    Private Shared Function GetParentProcessId(ByVal proc As Process) As Integer
        Dim parent_id As Integer = 0
        Try
            Using management_object As New ManagementObject(String.Format("", proc.Id))
                management_object.Get()
                parent_id = Convert.ToInt32(management_object(""))
            End Using
        Catch ex As Exception
            ' Any failed lookup counts as parent id 0.
            parent_id = 0
        End Try
        Return parent_id
    End Function
    Private Shared Sub CollectProcessTree(ByVal all_processes As Process(), ByVal parent_process As Process, ByVal result As List(Of Process))
        For Each proc As Process In all_processes
            If GetParentProcessId(proc) = parent_process.Id Then
                CollectProcessTree(all_processes, proc, result)
            End If
        Next
        ' Each process is added after all of its descendants, so the root comes last and children
        ' are stopped before their parents.
        result.Add(parent_process)
    End Sub
End Class
