' Tree node that stands for one BinaryReport, owned by whichever scenario, project, ring set or
' blast was passed to its constructor. Its displayed text and Id both come from the report's name,
' and setting Id renames the report. Deleting removes the report from the owner's BinaryReports
' collection. A confirmation dialog appears only for ring-set or blast owners, and only when asked
' for. Whether deletion and template recovery are allowed depends on the owning project's global
' settings not being in read-only mode.
Imports Aegis.My.Resources
Imports ProjectTree.NodeClass
Imports System.Windows.Forms
Public Class ReportNode
    Inherits ProjectTree.NodeClass.ReportTreeNode
    Implements ProjectTree.NodeClass.ISupportsActions
    ''' <summary>
    ''' Each command string is passed as both the first and second argument of its Action, so menu
    ''' handlers can match on the same text shown to the user.
    ''' </summary>
    Public Shared ReadOnly EXPORT_TABLE_DATA_COMMAND As String = UI_Strings.str_Export_Table_Data
    Public Shared ReadOnly EXPORT_HOLE_TABLE_AND_RING_VIEW_DATA As String = UI_Strings.str_Export_Hole_Tables_and_Ring_View_Items
    Public Shared ReadOnly RECOVER_TEMPLATE_COMMAND As String = UI_Strings.str_Recover_Template_from_Report

    Private _ringset As RingSet
    Private _blast As Blast
    Private _scenario As Scenario
    Private _project As Project    'Create scenario from blasts is used as a project now... Don't set anything to "_blast" later on...
    Private _binaryReport As BinaryReport

    ''' <summary>
    ''' Each constructor sets exactly one owner field and leaves the other three as Nothing, so the
    ''' If/ElseIf chains below reach only that owner's branch.
    ''' </summary>
    Public Sub New(binaryReport As BinaryReport, scenario As Scenario)
        _binaryReport = binaryReport
        _scenario = scenario
    End Sub

    Public Sub New(binaryReport As BinaryReport, project As Project)
        _binaryReport = binaryReport
        _project = project
    End Sub

    Public Sub New(binaryReport As BinaryReport, ringSet As RingSet)
        _binaryReport = binaryReport
        _ringset = ringSet
    End Sub

    Public Sub New(binaryReport As BinaryReport, blast As Blast)
        _binaryReport = binaryReport
        _blast = blast
    End Sub

    Public Property BinaryReport As BinaryReport
        Get
            Return _binaryReport
        End Get
        Set(value As BinaryReport)
            _binaryReport = value
        End Set
    End Property

    Public ReadOnly Property Scenario As Scenario
        Get
            Return _scenario
        End Get
    End Property

    Public ReadOnly Property RingSet As RingSet
        Get
            Return _ringset
        End Get
    End Property

    Public ReadOnly Property Blast As Blast
        Get
            Return _blast
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            ' Text and Id read the same name, so a rename through Id also changes what the tree
            ' displays.
            Return _binaryReport.Name
        End Get
    End Property

    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            ' A node with no parent is enabled; otherwise it follows its parent, so disabling a
            ' branch disables every report under it.
            If Me.Parent Is Nothing Then Return True
            Return Me.Parent.Enabled
        End Get
    End Property

    Public Overrides Property Id As String
        Get
            Return _binaryReport.Name
        End Get
        Set(value As String)
            ' The rename goes through the report first, then MyBase.Update refreshes the node so
            ' the new name appears.
            _binaryReport.RenameReport(value)
            MyBase.Update()
        End Set
    End Property

    'This should not be implemented because we want the renaming part done in linkprogression/aegisblastproject.
    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AllowSelect As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes
        Get
            Return AbstractProjectTreeNode.StatusTypes.OkStatus
        End Get
    End Property

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            Return _AllowDeleteReport()
        End Get
    End Property

    Public Overrides Sub Delete()
        ' The parameterless overload always asks for confirmation.
        Me.Delete(True)
    End Sub

    Public Overrides Sub Delete(confirm_delete As Boolean)
        ' Scenario and project owners are removed silently, whatever confirm_delete says.
        If _scenario IsNot Nothing Then
            _scenario.BinaryReports.Remove(_binaryReport)
        ElseIf _project IsNot Nothing Then       ' When ScenarioView receive a message, it calls Delete(false) for auto cleanup in some cases.
            _project.BinaryReports.Remove(_binaryReport)
        ElseIf confirm_delete Then
            If _ringset IsNot Nothing Then
                ' Button2 ("No") is the default, so pressing Enter keeps the report; only an
                ' explicit Yes removes it.
                If MessageBox.Show(String.Format(UI_Strings.str_Are_you_sure_you_want_to_delete_the4, _binaryReport.Name), "Aegis - Delete selected Report", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then  ' Default button is "No".
                    _ringset.BinaryReports.Remove(_binaryReport)
                End If
            ElseIf _blast IsNot Nothing Then
                If MessageBox.Show(String.Format(UI_Strings.str_Are_you_sure_you_want_to_delete_the4, _binaryReport.Name), "Aegis - Delete selected Report", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    _blast.BinaryReports.Remove(_binaryReport)
                End If
            End If
        Else
            ' Don't pop up a dialog to confirm.
            If _ringset IsNot Nothing Then
                ' With confirm_delete False the ring-set or blast report is removed at once, with
                ' no dialog.
                _ringset.BinaryReports.Remove(_binaryReport)
            ElseIf _blast IsNot Nothing Then
                _blast.BinaryReports.Remove(_binaryReport)
            End If
        End If
    End Sub

    Private ReadOnly Property _AllowDeleteReport As Boolean
        Get
            ' Walks from the owner up to its project with null-conditional access; if any link in
            ' the chain is missing, globalsettings stays Nothing.
            Dim globalsettings As GlobalSettings = Nothing
            If _scenario IsNot Nothing Then
                globalsettings = _scenario.Project?.GlobalSettings
            ElseIf _blast IsNot Nothing Then
                globalsettings = _blast.Scenario?.Project?.GlobalSettings
            ElseIf _ringset IsNot Nothing Then
                globalsettings = _ringset.Scenario?.Project?.GlobalSettings
            ElseIf _project IsNot Nothing Then
                globalsettings = _project?.GlobalSettings
            End If
            ' Deletion is refused when no settings were found, as well as in read-only mode; for
            ' example, a blast with no scenario yields False.
            Return globalsettings IsNot Nothing AndAlso Not globalsettings.ReadOnlyMode
        End Get
    End Property

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' The recover-template action's image and enabled flag follow the same permission as
            ' deletion, so it is greyed out in read-only projects, while both export actions are
            ' always enabled.
            Dim actionList = New List(Of ISupportsActions.Action)({
                New ISupportsActions.Action(RECOVER_TEMPLATE_COMMAND, RECOVER_TEMPLATE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, _AllowDeleteReport), _AllowDeleteReport, False),
                New ISupportsActions.Action(EXPORT_TABLE_DATA_COMMAND, EXPORT_TABLE_DATA_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(EXPORT_HOLE_TABLE_AND_RING_VIEW_DATA, EXPORT_HOLE_TABLE_AND_RING_VIEW_DATA, False, Nothing, True, False)
            })
            ' A new array is built on every read, so callers get a fresh set of actions reflecting
            ' the current read-only state.
            Return actionList.ToArray()
        End Get
    End Property

    'Return the reference object
    Public Overrides ReadOnly Property ReferenceObject() As Object
        Get
            ' The reference object is the report itself, not its owner.
            Return _binaryReport
        End Get
    End Property
End Class
