' Backs a dialog that merges several rings of one ring set into a single ring, with the option of
' keeping backup copies of the source rings. It holds the chosen primary ring, the new name and
' the backup flag, and raises PropertyChanged when these or the "parameters changed" flag change.
' DoAction first undoes any earlier run, then asks the user about slot, blast and report
' conflicts. It then runs the delete-blast, remove-reports and merge commands in that order and
' keeps them so that RevertCommand can undo them. CancelForm offers to discard an applied merge
' before closing.
Imports System.ComponentModel
Imports Aegis.Commands.Scenario
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules

Public Class MergeRingsFormViewModel
  Implements INotifyPropertyChanged


  ''' <summary>
  ''' Set only by SetPrimaryRing and passed unchanged to the merge command.
  ''' </summary>
  Private _primaryRing As RingEntity
  Private ReadOnly _mergingRings As IEnumerable(Of RingEntity)
  Private ReadOnly _parentRingSet As RingSet
  ''' <summary>
  ''' Commands run by the last DoAction; each is Nothing when nothing was applied or after
  ''' RevertCommand.
  ''' </summary>
  Private _mergeCommand As MergeRingsCommand
  Private _blastDeleteCommand As DeleteBlastCommand
  Private _removeReportsCommand As RemoveReportsCommand

  Private _newRingName As String
  Public Const PI_NEW_RING_NAME As String = "NewRingName"

  ''' <summary>
  ''' Defaults to True, so blast conflicts are checked unless the user turns backups off.
  ''' </summary>
  Private _backupSourceRings As Boolean = True
  Public Const PI_BACKUP_SOURCE_RINGS As String = "BackupSourceRings"

  ''' <summary>
  ''' Cached result of MergeCommandChanged; it starts False even though no merge exists yet, so the
  ''' first check flips it to True and raises the event.
  ''' </summary>
  Private _commandParametersChanged As Boolean = False
  Public Const PI_COMMAND_PARAMETERS_CHANGED As String = "CommandParametersChanged"


  Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged


  Public Sub OnPropertyChanged(str As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
  End Sub


  ''' <summary>The help has no topic of its own for merging rings: it opens at its start.</summary>
  Public Sub OpenHelp()
    AegisHelp.ShowHelp()
  End Sub

  Public Sub New(ringset As RingSet, rings As IEnumerable(Of RingEntity))
    _mergingRings = rings
    _parentRingSet = ringset
  End Sub

  Public Property NewRingName As String
    Get
      Return _newRingName
    End Get
    Set(value As String)
      ' Skips both the recheck and the event when the value is unchanged; two Nothing values count
      ' as equal.
      If String.Equals(_newRingName, value) Then Return

      _newRingName = value
      CheckIfCommandChanged()
      OnPropertyChanged(NameOf(NewRingName))
    End Set
  End Property

  Public Property BackupSourceRings As Boolean
    Get
      Return _backupSourceRings
    End Get
    Set(value As Boolean)
      If _backupSourceRings = value Then Return

      _backupSourceRings = value
      CheckIfCommandChanged()
      OnPropertyChanged(NameOf(BackupSourceRings))
    End Set
  End Property

  Public ReadOnly Property CommandParametersChanged As Boolean
    Get
      Return _commandParametersChanged
    End Get
  End Property

  Public Function GetComboDatasource() As List(Of ComboDataItem)
    ' A Nothing collection yields an empty list, not an exception.
    If _mergingRings Is Nothing Then Return New List(Of ComboDataItem)

    Return _mergingRings.Select(Function(re)
                                  Return New ComboDataItem() With {
                                  .Ring = re,
                                  .ID = re.Id
                                }
                                End Function).ToList()
  End Function


  Public Sub SetPrimaryRing(primaryRing As RingEntity)
    Dim previousRing As RingEntity = _primaryRing
    _primaryRing = primaryRing
    ' The name follows the primary ring only while the user has not edited it. Example: primary
    ' "R1" with name "R1", then switch to "R2", and the name becomes "R2". A name of "Merged"
    ' would stay. The first call always sets the name.
    If previousRing Is Nothing OrElse String.Equals(_newRingName, previousRing.Id) Then
      ' this is a simple check to see if we're simply updating the new name of the ring
      ' else if we switched rings, then we update the new name..that is, if the user
      ' actually wants to rename the ring
      NewRingName = _primaryRing.Id
    End If
    CheckIfCommandChanged()
    Return

  End Sub

  Public Function ContainsConflictingSlots() As Boolean
    ' Counts source rings whose Ring has a Slot; the null-conditional chain skips Nothing entries.
    ' Example: three rings with two slots gives True, with one slot gives False.
    Return _mergingRings.Where(Function(re) re?.Ring.Slot IsNot Nothing).Count() > 1
  End Function

  Public Function GetConflictingBlasts() As IEnumerable(Of Blast)
    ' Blasts are only reported when backup copies are kept; otherwise the list is empty.
    If Not _backupSourceRings Then Return New List(Of Blast)

    ' Collects blast IDs from every source ring; Distinct makes a blast shared by two rings match
    ' once.
    Dim blastIds = _mergingRings.SelectMany(Function(re)
                                              Return RingEntityAccessors.GetBlastIDsAssociatedWithRing(re, True).ToList()
                                            End Function).Distinct().ToList()

    If Not blastIds.Any() Then Return New List(Of Blast)()

    ' IDs are matched against each blast's Index.
    Return _parentRingSet.Scenario.Blasts.Where(Function(blast) blastIds.Contains(blast.Index)).ToList()
  End Function


  Public Function GetConflictingReports() As IEnumerable(Of BinaryReport)

    ' Every report on the ring set counts, whichever rings are merged.
    Return _parentRingSet.BinaryReports.ToList()

  End Function

  Public Sub DoAction(ByVal project As Project, ByVal parent As Form)
    Dim reports As IEnumerable(Of BinaryReport) = Nothing
    Dim blasts As IEnumerable(Of Blast)

    ' Nothing to do when an applied merge already matches the current inputs.
    If Not MergeCommandChanged() Then Return

    ' Any answer but Yes returns before anything is undone or changed.
    If ContainsConflictingSlots() AndAlso MessageBox.Show(parent, My.Resources.UI_Strings.str_SlotsWereFoundInMultipleSourceRingsDiscardAll, My.Resources.UI_Strings.str_SlotConflict, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
      Return
    End If

    ' Undo any earlier merge and its deletions first, so a re-run with new parameters starts from
    ' the original rings, blasts and reports, and the lists below are read from that state.
    RevertCommand()

    blasts = GetConflictingBlasts()
    If blasts.Any() Then
      ' RevertCommand has already run here, so cancelling leaves any earlier merge undone.
      If CustomMessageBox.ShowCustomButtonAndCancel(parent, My.Resources.UI_Strings.str_CopySourceRings, My.Resources.UI_Strings.str_TheSelectedRingsBelongToOneO, My.Resources.UI_Strings.str_Delete_Blast_s, Function() New CustomActionResult(True, ButtonPressed.Yes), MessageType.Info).Result <> ButtonPressed.Yes Then
        Return
      End If
    End If

    reports = GetConflictingReports()
    If reports.Any() Then
      If CustomMessageBox.ShowCustomButtonAndCancel(parent, My.Resources.UI_Strings.str_MergeRings, My.Resources.UI_Strings.str_MergingRingsWillInvalidateReportsAppliedToTheRingSet, My.Resources.UI_Strings.str_DeleteReportS, Function() New CustomActionResult(True, ButtonPressed.Yes), MessageType.Info).Result <> ButtonPressed.Yes Then
        Return
      End If
    End If

    ' Deletions run before the merge; RevertCommand undoes the merge first.
    If blasts.Any() Then
      _blastDeleteCommand = New DeleteBlastCommand(_parentRingSet.Scenario, blasts, project)
      _blastDeleteCommand.Execute()
    End If

    If reports.Any Then
      _removeReportsCommand = New RemoveReportsCommand(reports.ToList(), _parentRingSet)
      _removeReportsCommand.Execute()
    End If

    _mergeCommand = New MergeRingsCommand(_parentRingSet, _mergingRings, _primaryRing, _newRingName, _backupSourceRings)
    _mergeCommand.Execute()

    ' The new command now matches the inputs, so the flag drops to False and listeners are told.
    CheckIfCommandChanged()

  End Sub

  ''' <summary>
  ''' Each command is undone once and then cleared, so a second call does nothing.
  ''' </summary>
  Public Sub RevertCommand()
    If _mergeCommand IsNot Nothing Then
      _mergeCommand.Undo()
      _mergeCommand = Nothing
    End If

    If _blastDeleteCommand IsNot Nothing Then
      _blastDeleteCommand.Undo()
      _blastDeleteCommand = Nothing
    End If

    If _removeReportsCommand IsNot Nothing Then
      _removeReportsCommand.Undo()
      _removeReportsCommand = Nothing
    End If
  End Sub

  ''' <summary>
  ''' This tests to see if the values used by the 
  ''' merge rings command changed
  ''' </summary>
  Public Sub CheckIfCommandChanged()
    Dim originalValue As Boolean = _commandParametersChanged

    _commandParametersChanged = MergeCommandChanged()

    ' The event is raised only when the flag actually flips.
    If _commandParametersChanged = originalValue Then Return

    OnPropertyChanged(NameOf(CommandParametersChanged))
  End Sub
  Private Function MergeCommandChanged() As Boolean
    ' No applied merge counts as changed, which lets DoAction proceed.
    If _mergeCommand Is Nothing Then Return True

    ' Ring set, ring collection and primary ring are compared by reference, while name and backup
    ' flag are compared by value. Example: applied name "R1", now "R2", gives True.
    If Not Object.ReferenceEquals(_mergeCommand.Ringset, _parentRingSet) Then Return True
    If Not Object.ReferenceEquals(_mergeCommand.Merging, _mergingRings) Then Return True
    If _mergeCommand.MergedRingID <> _newRingName Then Return True

    If Not Object.ReferenceEquals(_mergeCommand.PrimaryRing, _primaryRing) Then Return True
    If _mergeCommand.KeepACopyOfRings <> _backupSourceRings Then Return True

    Return False
  End Function

  Public Sub CancelForm(parent As Form, ByRef close As Boolean)
    ' close is assigned only when a merge has been applied; otherwise it keeps the caller's value.
    ' Yes reverts and closes, and any other answer keeps the form open with the merge in place.
    If _mergeCommand IsNot Nothing Then

      Dim result = CustomMessageBox.ShowDiscardChangesDialog(parent, My.Resources.UI_Strings.str_DiscardRingMerge)
      If result.Result = ButtonPressed.Yes Then
        RevertCommand()
      End If
      close = result.Result = ButtonPressed.Yes
    End If
  End Sub

  ''' <summary>
  ''' Entry for the primary-ring combo; GetComboDatasource fills ID with the ring's Id.
  ''' </summary>
  Public Class ComboDataItem
    Private _ring As RingEntity
    Public Const PI_RING As String = "Ring"

    Public Property Ring As RingEntity
      Get
        Return _ring
      End Get
      Set(value As RingEntity)
        _ring = value
      End Set
    End Property

    Private _id As String
    Public Const PI_ID As String = "ID"

    Public Property ID As String
      Get
        Return _id
      End Get
      Set(value As String)
        _id = value
      End Set
    End Property
  End Class

End Class
