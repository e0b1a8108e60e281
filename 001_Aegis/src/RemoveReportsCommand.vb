' Removes a list of binary reports from a reports collection as an undoable command, and puts them
' back at their former positions on undo. Backup records each report's index in the collection
' before anything is removed, and undo reinserts the reports in ascending order of those indices.
' Execution validation requires the collection, a non-empty list with no null reports, and every
' report currently in the collection. Undo validation requires that none of the reports is in the
' collection any more.
Imports System.Collections.Generic
Imports System.Threading
Imports Aegis.UIInterfaces
Imports calmeZo.Utilities.EqualityComparers
Imports UUBase

Public Class RemoveReportsCommand
    Inherits AbstractUndoableCommand
    Private ReadOnly _binaryReportsCollection As IBinaryReportsCollection
    Private ReadOnly _binaryReports As List(Of BinaryReport)
    ''' <summary>
    ''' Index of each report in the collection at backup time, keyed through
    ''' ObjectReferenceComparer; FindIndex stores -1 for a report that was not found.
    ''' </summary>
    Private ReadOnly _binaryReportsIndices As Dictionary(Of BinaryReport, Integer)


    Public Sub New(reports As List(Of BinaryReport), container As IBinaryReportsCollection)
        _binaryReports = reports
        _binaryReportsCollection = container
        _binaryReportsIndices = New Dictionary(Of BinaryReport, Integer)(New UUBase.Common.EqualityComparers.ObjectReferenceComparer())
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return ""
        End Get
    End Property

    Protected Overrides Sub InternalBackup()
        Dim list As List(Of Object)
        list = New List(Of Object)
        ' The collection is copied into a List so that FindIndex is available, and the test x Is
        ' report matches by reference, not by Equals.
        list.AddRange(_binaryReportsCollection.BinaryReports)
        For Each report As BinaryReport In _binaryReports
            ' Dictionary.Add throws if the same report instance appears twice in the list, because
            ' the key would repeat.
            _binaryReportsIndices.Add(report, list.FindIndex(
                Function(x) x Is report
                ))
        Next
    End Sub

    Protected Overrides Sub InternalExecute(Optional token As CancellationToken = Nothing)

        For Each report As BinaryReport In _binaryReports
            _binaryReportsCollection.BinaryReports.Remove(report)
        Next

    End Sub

    Protected Overrides Sub InternalUndo(Optional token As CancellationToken = Nothing)
        ' Ascending order makes each index valid at the moment it is used. For example, removing B
        ' (1) and D (3) from [A,B,C,D] leaves [A,C]. Inserting B at 1 gives [A,B,C], then D at 3
        ' gives [A,B,C,D].
        For Each rep As KeyValuePair(Of BinaryReport, Integer) In _binaryReportsIndices.OrderBy(Function(p) p.Value)
            _binaryReportsCollection.BinaryReports.Insert(rep.Value, rep.Key)
        Next
    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
        Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)

        If _binaryReportsCollection?.BinaryReports Is Nothing Then
            errors.Add(ErrorCodes.RemoveCommand_NoBinaryReportsCollectionPresent)
        End If

        ' A single Nothing entry in the list is enough to raise NoReferenceItem.
        If _binaryReports Is Nothing OrElse _binaryReports.Where(Function(x) x Is Nothing).Any Then
            errors.Add(ErrorCodes.CommonCommandErrors_NoReferenceItem)
        End If

        If Not _binaryReportsCollection?.BinaryReports Is Nothing AndAlso Not _binaryReports Is Nothing Then
            ' An empty list is reported with the same code as a missing collection.
            If _binaryReports.Count = 0 Then
                errors.Add(ErrorCodes.RemoveCommand_NoBinaryReportsCollectionPresent)
            End If

            For Each report As BinaryReport In _binaryReports
                ' Every report missing from the collection adds its own error, so the result can
                ' hold repeated codes.
                If Not _binaryReportsCollection.BinaryReports.Contains(report) Then
                    errors.Add(ErrorCodes.RemoveCommand_RingNotInRingSet)
                End If
            Next
        End If
        Return errors
    End Function

    Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
        Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)

        If _binaryReportsCollection?.BinaryReports Is Nothing Then
            errors.Add(ErrorCodes.RemoveCommand_NoBinaryReportsCollectionPresent)
        End If

        If _binaryReports Is Nothing OrElse _binaryReports.Where(Function(x) x Is Nothing).Any Then
            errors.Add(ErrorCodes.CommonCommandErrors_NoAddedItems)
        End If

        If Not _binaryReportsCollection?.BinaryReports Is Nothing AndAlso Not _binaryReports Is Nothing Then
            If _binaryReports.Count = 0 Then
                errors.Add(ErrorCodes.RemoveCommand_NoBinaryReportsCollectionPresent)
            End If

            For Each report As BinaryReport In _binaryReports
                ' This mirrors the execution check in reverse: each report already back in the
                ' collection blocks undo.
                If _binaryReportsCollection.BinaryReports.Contains(report) Then
                    errors.Add(ErrorCodes.AddRingCommand_RingAlreadyExists)
                End If
            Next
        End If
        Return errors
    End Function

End Class
