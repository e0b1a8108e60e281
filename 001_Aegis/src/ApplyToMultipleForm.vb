Imports UUBase.Common
Imports UUBase.Common.Core

''' <summary>
''' Supports the ability to change the hole diameter for an entire group of rings.
''' </summary>
Public Class ApplyToMultipleForm

#Region "Enums"
    Public Enum AspectToChange
        ExplosiveType
        HoleDiameter
        ReferenceLinePosition
    End Enum

    ''' <summary>
    ''' What the form does to the checked rings (its help topic follows it).
    ''' </summary>
    Public Enum RingAction
        ChangeHoleDiameter
        ChangeExplosive
        MoveRings
        ReDrill
        ReLoad
        RePrime
    End Enum
#End Region

    ''' <summary>
    ''' The form for one aspect of the active ring set's rings: the hole diameter (the diameter with the most
    ''' hole length preset), the explosive (the explosive with the most mass preset as the one to replace), or the
    ''' position of the rings along the reference line. The active ring is checked at first.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, aspect As AspectToChange)
        MyBase.New(globalSettings)
        InitializeComponent()

        Dim ringSet As RingSet = ActiveProject.ActiveScenario.ActiveRingSet
        Select Case aspect
            Case AspectToChange.HoleDiameter
                m_Action = RingAction.ChangeHoleDiameter
                Changehole_diameter = New ChangeHoleDiameterControl()
                Changehole_diameter.DisplayBaseUnits = ActiveProject.Metric
                Changehole_diameter.Drill = ringSet.Drill
                Changehole_diameter.HoleDiameter = GetMaxRingRadius(ringSet.RingEntities)
                SetUpForMoveRings(Changehole_diameter)
            Case AspectToChange.ExplosiveType
                m_Action = RingAction.ChangeExplosive
                ChangeExplosive = New ChangeExplosiveControl()
                ChangeExplosive.DisplayBaseUnits = ActiveProject.Metric
                ChangeExplosive.ExplosiveProvider = _global.ExplosiveProvider
                ChangeExplosive.ExplosiveToReplace = GetMostCommonExplosiveByMass(ringSet.RingEntities)
                SetUpForMoveRings(ChangeExplosive)
            Case AspectToChange.ReferenceLinePosition
                m_Action = RingAction.MoveRings
                MoveRings = New MoveRingsControl()
                MoveRings.DisplayBaseUnits = ActiveProject.Metric
                SetUpForMoveRings(MoveRings)
        End Select

        ringSelectionControl.RingSet = ringSet
        ringSelectionControl.SelectedRing = ringSet.SelectedRing
        AddHandler ringSelectionControl.Rings.CollectionChanged, AddressOf Rings_CollectionChanged
        AddHandler Me.HelpButtonClicked, AddressOf ApplyToMultipleForm_HelpButtonClicked
        ringSelectionControl.SelectActiveRing()
        okButton.Enabled = ringSelectionControl.Rings.Count > 0
    End Sub

#Region "Member Variables"
    ''' <summary>
    ''' Change hole diameter class instance.
    ''' </summary>
    ''' <remarks></remarks>
    Dim Changehole_diameter As ChangeHoleDiameterControl
    ''' <summary>
    ''' Change explosive class instsance.
    ''' </summary>
    ''' <remarks></remarks>
    Dim ChangeExplosive As ChangeExplosiveControl
    ''' <summary>
    ''' move rings ccontrols
    ''' </summary>
    ''' <remarks></remarks>
    Dim MoveRings As MoveRingsControl
    ''' <summary>
    ''' The action that is being applied to the rings.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Action As RingAction
    ''' <summary>
    ''' Keep track of the ring that was selected when the change started, so that we can put it back afterwards.
    ''' </summary>
    ''' <remarks></remarks>
    Private OldSelectedRing As RingEntity

#End Region

    ''' <summary>
    ''' Shows the help topic for the current action.
    ''' </summary>
    Private Sub ApplyToMultipleForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Select Case m_Action
            Case RingAction.MoveRings
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_MOVE_RINGS_WINDOW)
                Return
            Case RingAction.ChangeHoleDiameter
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_CHANGE_HOLE_DIAMETER_WINDOW)
                Return
            Case RingAction.ChangeExplosive
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_CHANGE_EXPLOSIVE_TYPE_WINDOW)
                Return
            Case RingAction.ReDrill
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RE_DRILL_RINGS_WINDOW)
                Return
            Case RingAction.ReLoad
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RE_LOAD_RINGS_WINDOW)
                Return
            Case RingAction.RePrime
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RE_PRIME_RINGS_WINDOW)
                Return
            ' Actions without a dedicated topic open the general help.
            Case Else
                AegisHelp.ShowHelp()

        End Select
    End Sub

    ''' <summary>
    ''' listens for changes to the ring selection
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Rings_CollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        'if any rings are selected, then enable the GO button, else disable it.
        okButton.Enabled = ringSelectionControl.Rings.Count > 0
    End Sub

    ''' <summary>
    ''' gets the diameter of the hole radius with the greatest total hole length in a set of rings.
    ''' </summary>
    ''' <param name="selectedRings"></param>
    ''' <remarks></remarks>
    Private Function GetMaxRingRadius(selectedRings As IEnumerable(Of RingEntity)) As Double
        ' The keys are exact Double radii, so values that differ only by rounding are counted
        ' separately.
        Dim RingHoleCount As New Dictionary(Of Double, Double)
        For Each selectedRingEntity In selectedRings
            ' Ring entities without a Ring are skipped and add nothing.
            If selectedRingEntity.Ring IsNot Nothing Then
                For Each ringHole In selectedRingEntity.Ring.Holes
                    If Not RingHoleCount.ContainsKey(ringHole.Radius) Then RingHoleCount.Add(ringHole.Radius, 0)
                    ' Radii are weighted by total hole length, not hole count, so a few long holes
                    ' can outweigh many short ones.
                    RingHoleCount(ringHole.Radius) += ringHole.length
                Next
            End If
        Next
        Dim MostHoles As Double = 0
        Dim MostCommonRadius As Double = 0
        For Each sHole In RingHoleCount
            ' The strict > means that on a tie the first radius met in dictionary order is kept.
            If sHole.Value > MostHoles Then
                MostCommonRadius = sHole.Key
                MostHoles = sHole.Value
            End If
        Next
        ' The radius is doubled to give the diameter and scaled by 1000, so a radius of 0.051
        ' gives 102. The result is 0 when no hole has a positive length.
        Return MostCommonRadius * 2000
    End Function

    ''' <summary>
    ''' Gets the most common explosive in the set of rings.
    ''' </summary>
    ''' <param name="selectedRings"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMostCommonExplosiveByMass(selectedRings As IEnumerable(Of RingEntity)) As Explosive
        Dim RingHoleCount As New Dictionary(Of Explosive, Double)
        For Each selectedRingEntity In selectedRings
            If selectedRingEntity.Ring IsNot Nothing Then
                For Each ringHole In selectedRingEntity.Ring.Holes
                    For Each holeCharge In ringHole.Charges
                        If Not RingHoleCount.ContainsKey(holeCharge.Explosive) Then RingHoleCount.Add(holeCharge.Explosive, 0)
                        ' Explosives are weighted by total charge mass across all selected holes.
                        RingHoleCount(holeCharge.Explosive) += holeCharge.mass
                    Next
                Next
            End If
        Next
        Dim MostCommonExplosive As Explosive = Nothing
        Dim MostCount As Double = 0
        For Each sHole In RingHoleCount
            If sHole.Value > MostCount Then
                MostCommonExplosive = sHole.Key
                MostCount = sHole.Value
            End If
        Next
        ' The result is Nothing when the rings have no charges or every mass is zero.
        Return MostCommonExplosive
    End Function
#Region "Methods"



    Private Sub SetUpForMoveRings(controlToHost As Control)

        ' RightAdjust keeps the existing gap between the panel and the form's right edge when the
        ' rings box is widened.
        Dim RightAdjust As Integer = (Me.Width - GradientPanel1.Right)
        ' The parameters box is as wide as the hosted control plus its own padding.
        parametersGroupBox.Width = controlToHost.Width + parametersGroupBox.Padding.Horizontal
        ringsGroupBox.Left = parametersGroupBox.Right + parametersGroupBox.Margin.Right + ringsGroupBox.Margin.Left
        ringsGroupBox.Width = Me.Width - ringsGroupBox.Left - ringsGroupBox.Margin.Right - RightAdjust
        Me.Width = parametersGroupBox.Width + parametersGroupBox.Margin.Horizontal + ringsGroupBox.Margin.Horizontal + ringsGroupBox.Padding.Horizontal + 200
        ' This is set after the width change so the form cannot be shrunk below the new layout.
        Me.MinimumSize = Me.Size

        parametersGroupBox.Controls.Add(controlToHost)
        controlToHost.Location = New Point(6, 19)
    End Sub


    ''' <summary>
    ''' Applies the change to the selected rings and closes the form unless the user cancelled.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub okButtonPerformed(sender As Object, e As EventArgs) Handles okButton.Click
        ' Each Confirm call returns True only when the user declines a warning. Any True keeps the
        ' form open so the user can adjust the selection.
        Dim deleteBlasts As Boolean = False

        deleteBlasts = ConfirmChangeHoleDiameter()
        If ConfirmChangeExplosive() Then deleteBlasts = True
        If ConfirmMoveRings() Then deleteBlasts = True

        If Not deleteBlasts Then Me.Close()

    End Sub

    Private Sub abortButtonPerformed(sender As Object, e As EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the blasts that contain any of the selected rings, after warning the user.
    ''' </summary>
    ''' <returns>True if the user declined, so the change is cancelled</returns>
    Private Function DeleteBlastsWithoutRingIfWarned() As Boolean
        ' This query is deferred, so Count, blastsToDelete(0) and each loop re-run it against the
        ' current blast list.
        Dim blastsToDelete As IEnumerable(Of Blast) = From b As Blast In ActiveProject.ActiveScenario.Blasts
                                                      Where b.RingEntities.Intersect(
                                                          ringSelectionControl.Rings).Count > 0

        If blastsToDelete.Count > 0 Then
            Dim warnDeleteMsg As String = String.Format(My.Resources.UI_Strings.str_The_selected_rings_belong_to_the,
                                                      Environment.NewLine)
            For Each listedBlast As Blast In blastsToDelete
                ' The first blast is compared by reference with element 0, so it gets no leading
                ' comma.
                warnDeleteMsg &= String.Format("{0} {1}",
                                               If(blastsToDelete(0) Is listedBlast, "", ", "), listedBlast.Id)
            Next
            warnDeleteMsg &= String.Format(My.Resources.UI_Strings.str_Delete_these_blasts,
                                           Environment.NewLine)

            ' Answering No returns True so the caller cancels, and no blast is deleted.
            If MessageBox.Show(Me, warnDeleteMsg, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo,
                               MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Return True

            ' ToArray takes a snapshot first, because DeleteBlast changes the Blasts collection
            ' that the deferred query would still be reading.
            For Each blastToDelete As Blast In blastsToDelete.ToArray
                ActiveProject.ActiveScenario.DeleteBlast(blastToDelete)
            Next

        End If

        ' Also reached when no blast shares a ring with the selection, so nothing is asked.
        Return False
    End Function

    ''' <summary>
    ''' confirms the ring change
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ConfirmChangeHoleDiameter() As Boolean
        If Changehole_diameter Is Nothing Then Return False
        If DeleteBlastsWithoutRingIfWarned() Then Return True

        ' The controls, OK and Cancel are disabled before the loop because DoEvents handles queued
        ' clicks, which could otherwise start a second apply or close the form mid-change.
        ChangeUserInterfaceForMultipleRingEdit()

        For Each sRing In ringSelectionControl.Rings
            Changehole_diameter.ApplyToRing(sRing)
            ' Selecting each ring while DoEvents runs lets the display follow the progress. The
            ' previous selection is restored afterwards.
            ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing = sRing
            Application.DoEvents()
        Next

        RevertToSelected()

        Return False
    End Function

    ''' <summary>
    ''' confirms the ring change
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ConfirmChangeExplosive() As Boolean
        If ChangeExplosive Is Nothing Then Return False
        If DeleteBlastsWithoutRingIfWarned() Then Return True

        ChangeUserInterfaceForMultipleRingEdit()

        For Each sRing In ringSelectionControl.Rings
            ChangeExplosive.ApplyToRing(sRing)
            ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing = sRing
            Application.DoEvents()
        Next

        RevertToSelected()

        Return False
    End Function

    Private Sub ChangeUserInterfaceForMultipleRingEdit()
        If Changehole_diameter IsNot Nothing Then Changehole_diameter.Enabled = False
        If ChangeExplosive IsNot Nothing Then ChangeExplosive.Enabled = False
        If MoveRings IsNot Nothing Then MoveRings.Enabled = False

        ringSelectionControl.Enabled = False
        okButton.Enabled = False
        abortButton.Enabled = False

        ' The selection must be captured here, before the apply loops overwrite SelectedRing.
        OldSelectedRing = ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing
    End Sub


    Private Sub RevertToSelected()
        ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing = OldSelectedRing
    End Sub

    ''' <summary>
    ''' confirms the ring change
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ConfirmMoveRings() As Boolean
        If MoveRings Is Nothing Then Return False

        ' Only rings with manual edits (EditState not 0 and not SlotPlacement) go into the
        ' warning. All selected rings are still moved.
        Dim rings As IEnumerable(Of RingEntity) = From r As RingEntity In ringSelectionControl.Rings Where r.EditState <> 0 And r.EditState <> RingEntity.EditStates.SlotPlacement

        ' The manual-edit warning comes before the blast warning, so declining it deletes no
        ' blasts.
        If DoConfirmMoveRings(rings) Then Return True
        If DeleteBlastsWithoutRingIfWarned() Then Return True

        ChangeUserInterfaceForMultipleRingEdit()

        Dim distance As Double = MoveRings.distanceUnitNumericDisplayTextbox.Value
        ' The distance is negated to move the rings backwards, for example 5 becomes -5.
        If MoveRings.backwardRadioButton.Checked Then
            'Move them backwards
            distance *= -1
        End If

        ActiveProject.ActiveScenario.ActiveRingSet.moveRings(ringSelectionControl.Rings, distance, True)

        RevertToSelected()

        Return False
    End Function

    ''' <summary>
    ''' Displays a warning dialog if appropriate.
    ''' </summary>
    ''' <param name="rings"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DoConfirmMoveRings(rings As IEnumerable(Of RingEntity)) As Boolean
        ' An empty list shows no prompt and returns False, so the move goes ahead.
        If rings.Count > 0 Then
            Dim message As String = String.Format(My.Resources.UI_Strings.str_The_following_rings_have_manual_edits, Environment.NewLine)
            For Each editedRing In rings
                'list the rings with manual edits
                message &= ((If(rings(0) Is editedRing, "", ", ")) + editedRing.Id)
            Next
            message &= String.Format(My.Resources.UI_Strings.str_All_changes_will_be_lost_Proceed, Environment.NewLine, Environment.NewLine)


            ' True means the user declined and the move is cancelled.
            If MessageBox.Show(Me, message, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo,
                               MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Selects all rings.
    ''' </summary>
    Private Sub selectAllButtonPerformed(sender As Object, e As EventArgs) Handles selectAllButton.Click
        ringSelectionControl.SelectAll()
    End Sub

    Private Sub selectBeforeButtonPerformed(sender As Object, e As EventArgs) Handles selectBeforeButton.Click
        ringSelectionControl.SelectBeforeActive()
    End Sub

    Private Sub selectNoneButtonPerformed(sender As Object, e As EventArgs) Handles selectNoneButton.Click
        ringSelectionControl.ClearSelection()
    End Sub

    Private Sub selectAfterButtonPerformed(sender As Object, e As EventArgs) Handles selectAfterButton.Click
        ringSelectionControl.SelectAfterActive()
    End Sub

    Private Sub selectEvenButtonPerformed(sender As Object, e As EventArgs) Handles selectEvenButton.Click
        ringSelectionControl.SelectEven()
    End Sub

    Private Sub invertSelectionButtonPerformed(sender As Object, e As EventArgs) Handles invertSelectionButton.Click
        ringSelectionControl.InvertSelection()
    End Sub
#End Region

    Private Sub PrintButtonPerformed(sender As Object, e As EventArgs) Handles PrintButton.Click
        PrintForm()
    End Sub

    Private Sub MailButtonPerformed(sender As Object, e As EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyScreenCapture()
    End Sub

    Private Sub PrintMenuItemPerformed(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        PrintForm()
    End Sub

    Private Sub PrintForm()
        Common.PrintHelper.DisplayPrintPreview(Common.PrintHelper.CreatePrintableFormDocument(Me, ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyScreenCapture()
        ' Passing True keeps the capture on the clipboard after the application exits.
        Clipboard.SetDataObject(Common.ScreenCapture.Capture(Me), True)
    End Sub
End Class
