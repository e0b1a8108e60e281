' Root of the project tree: ProjectNode wraps a Project, shows its header Id as its text and lets
' it be renamed when editable. It redraws when the header reports an Id change. It mirrors the
' BinaryReports collection into ReportNode children. Its context actions depend on read-only mode,
' unsaved changes, the unit system and the licence, and are rebuilt on each read.
Imports System.ComponentModel
Imports System.ServiceModel.Description
Imports Aegis.Extensions
Imports Aegis.UI
Imports ProjectTree.NodeClass

Public Class ProjectNode
    Inherits ProjectTreeRoot
    Implements IRenameable
    Implements ISupportsActions


    Private _Project As Project

    Public Overrides ReadOnly Property AllowSelect As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _Project
        End Get
    End Property

    Public Property Id As String Implements IRenameable.Id
        Get
            Return _Project.Header.Id
        End Get
        Set(value As String)
            ' Assigning the current Id is a no-op, which skips both the header write and the tree
            ' refresh.
            If Equals(value, _Project.Header.Id) Then Exit Property
            _Project.Header.Id = value
            Update()
        End Set
    End Property
    Public ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
        Get
            Return IsEditable
        End Get
    End Property

    Private Sub handleReportsChanged(ByVal sender As Object, ByVal args As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
#If Not DEBUG Then
        ' Without the DEBUG constant the handler returns at once, so report nodes follow the
        ' collection only in debug builds.
        Exit Sub
#End If

        ' Removals are handled before additions. A Replace event carries both lists, so its old
        ' node goes out before the new one is added. A Reset carries neither list and changes
        ' nothing here.
        If args.OldItems IsNot Nothing Then
            For Each removedReport As BinaryReport In args.OldItems
                Dim removedReportNode As AbstractProjectTreeNode = Nothing
                ' Every child is scanned; if several ReportNodes wrap the same report, only the
                ' last match is removed.
                For Each reportNode In Children
                    If TypeOf reportNode Is ReportNode AndAlso DirectCast(reportNode, ReportNode).BinaryReport Is removedReport Then
                        removedReportNode = reportNode
                    End If
                Next
                If removedReportNode IsNot Nothing Then
                    ' Removal waits until the scan ends, so Children is not modified while it is
                    ' being enumerated.
                    Remove(removedReportNode)
                End If
            Next
        End If

        If args.NewItems Is Nothing Then Exit Sub

        For Each newReport As BinaryReport In args.NewItems
            ' Each new report's node is appended after the existing children, regardless of the
            ' report's index in the collection.
            Add(New ReportNode(newReport, _Project))
        Next

    End Sub

    Public Sub New(p As Project)
        ' Stored before the Nothing check, so a Nothing project gives a node with no
        ' subscriptions. A project without a header skips only the header subscription.
        _Project = p
        If p Is Nothing Then Return
        If p.Header IsNot Nothing Then AddHandler p.Header.PropertyChanged, AddressOf handleProjectHeaderUpdated
        AddHandler p.BinaryReports.CollectionChanged, AddressOf handleReportsChanged
    End Sub

    Public Overrides ReadOnly Property Text() As String
        Get
            Return _Project.Header.Id
        End Get
    End Property

    Public ReadOnly Property Project As Project
        Get
            Return _Project
        End Get
    End Property

    Public ReadOnly Property Actions() As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get

            ' Save needs both unsaved changes and an editable project. The unit entries pass True
            ' where the others pass IsEditable, so they are not gated by read-only mode. Their
            ' third argument is Metric for one and its negation for the other, so exactly one of
            ' the pair gets True.
            Dim actionList = New List(Of ISupportsActions.Action)({
                New ISupportsActions.Action(ADD_SCENARIO_COMMAND, ADD_SCENARIO_COMMAND, False, My.Resources.scenario_new_16x16.GetMenuImage(IsEditable), IsEditable, False),
                New ISupportsActions.Action(SAVE_COMMAND, SAVE_COMMAND, False, My.Resources.save_16x16.GetMenuImage(IsEditable), _Project.IsDirty AndAlso IsEditable, False),
                New ISupportsActions.Action(METRIC_COMMAND, METRIC_COMMAND, _Project.Metric, Nothing, True, False),
                New ISupportsActions.Action(IMPERIAL_COMMAND, IMPERIAL_COMMAND, Not _Project.Metric, Nothing, True, False),
                New ISupportsActions.Action(REPORT_MANAGER_COMMAND, REPORT_MANAGER_COMMAND, False, My.Resources.report_open_16x16.GetMenuImage(IsEditable), IsEditable, False)
            })

            ' The comparison command is appended last, and only when the licence allows
            ' comparisons.
            If _Project.GlobalSettings?.License?.CurrentAnalyzerLicense?.Comparisons Then
                ' If settings, licence or analyzer licence is Nothing, the null-conditional chain
                ' yields Nothing, which If treats as False, so the entry is left out.
                actionList.Add(New ISupportsActions.Action(ADD_COMPARISON_COMMAND, ADD_COMPARISON_COMMAND, False, My.Resources.scales_new_16x16.GetMenuImage(IsEditable), IsEditable, False))
            End If

            ' A fresh array is built on every read, so it reflects the current dirty state, units
            ' and licence.
            Return actionList.ToArray()
        End Get
    End Property

    Private Sub handleProjectHeaderUpdated(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Only Id changes redraw the node, since its Text is the header Id.
        If e.PropertyName = NameOf(ProjectHeader.Id) Then Update()
    End Sub

    Private ReadOnly Property IsEditable As Boolean
        Get
            ' A missing project or missing settings reads as not editable.
            Return _Project?.GlobalSettings IsNot Nothing AndAlso Not _Project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    ''' <summary>
    ''' Localized labels, read once when the class is first used, that serve as command names.
    ''' </summary>
    Public Shared ReadOnly ADD_SCENARIO_COMMAND As String = My.Resources.UI_Strings.str_New_Scenario
    Public Shared ReadOnly SAVE_COMMAND As String = My.Resources.UI_Strings.str_Save
    Public Shared ReadOnly METRIC_COMMAND As String = My.Resources.UI_Strings.str_Metric2
    Public Shared ReadOnly IMPERIAL_COMMAND As String = My.Resources.UI_Strings.str_Imperial2
    Public Shared ReadOnly ADD_COMPARISON_COMMAND As String = My.Resources.UI_Strings.str_New_Comparison
    Public Shared ReadOnly REPORT_MANAGER_COMMAND As String = My.Resources.UI_Strings.str_Report_Manager

End Class
