' A dialog that sets the sequencing order and delay timing of one blast in the active scenario.
' The constructor records every charge's blast id, creates and activates a new blast when none is
' passed, binds the delay fields, and suspends PrimingPointPropertyChanged events until the form
' closes. Radio buttons write integer codes into the blast's SequencingParameters, and
' property-change and Validated handlers re-time and re-sequence the charges through a
' SequencingAndTimingModule while AutomaticTiming is on. OK checks the delays and copies both
' parameter sets to the project. Any other close deletes a created blast and puts the recorded
' charge ids back.
Imports Aegis.TopicIds
Imports calmeZo.UI.Controls.Dialogs
Imports CalteNor.Common
Imports CalteNor.Common.BindingComponents
Imports CalteNor.Common.Components
Imports UUBase.Common.Core
Imports UUBase.Common.General
Imports UUBase.RingGeneration
Imports calmeZo.GlobalResources
Imports calmeZo.Utilities.Colors
Imports Aegis.Debugging

Public Class CreateBlastForm2
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' The blast being edited: either the one passed in or the one the constructor created and
    ''' added to the scenario.
    ''' </summary>
    Private blst As Blast

    ''' <summary>
    ''' Set only when the constructor created the blast. A non-Nothing value tells
    ''' createBlast_Closing that a cancelled dialog must delete this blast from the scenario.
    ''' </summary>
    Private clonedBlast As Blast

    ''' <summary>
    ''' The scenario's active blast before the dialog opened. It becomes active again if a created
    ''' blast is deleted on cancel.
    ''' </summary>
    Private previouslyActiveBlast As Blast

    'These members are used by resetExistingBlastSequence
    'They will hold the blast id's for each charge in the blast.  Need separate ones
    'for the holes of each ring and for the holes of its slot.
    Private cloned_BlastIds()()()() As Integer
    ''' <summary>
    ''' Both arrays are indexed ring set, ring entity, hole, charge. Entries for ring entities whose
    ''' Ring is Nothing stay Nothing. A ring without a slot gets a one-element placeholder in
    ''' cloned_BlastIds.
    ''' </summary>
    Private existing_BlastIds()()()() As Integer

    ''' <summary>
    ''' Starts True in the constructor and is set False only by a passing OK. Closing with the title
    ''' bar or Escape therefore counts as a cancel.
    ''' </summary>
    Private cancelled As Boolean

    ''' <summary>
    ''' When True, closeForm closes the dialog as soon as it is shown.
    ''' </summary>
    Private m_HolesHaveBeenSelected As Boolean

    Private sequencingParametersIdentifier As Integer

    ''' <summary>
    ''' Set by onSequencingChangesMade. While it is True, each validated delay field also refreshes
    ''' the timing control's layout.
    ''' </summary>
    Private sequencingParametersChanged As Boolean

    Private m_sequencingAndTiming As SequencingAndTimingModule

    Private m_bindingContainer As Databinding.RecursiveDataBindingController

    ''' <summary>
    ''' Set from ChangesMadeEventArgs.NeedUpdateView. The next paint of the sequence control does
    ''' the refresh and clears it.
    ''' </summary>
    Private needToRefreshView As Boolean

    Private m_gradientEndColor As Color

    ''' <summary>
    ''' Name of the GradientEndColor property as a string constant.
    ''' </summary>
    Public Const PI_GRADIENTENDCOLOR As String = "GradientEndColor"

#Region "Constructors"

    Public Sub New(ByVal globalSettings As GlobalSettings)
        ' Passing Nothing makes the other constructor create a new blast.
        Me.New(globalSettings, Nothing)
    End Sub

    ''' <summary>
    ''' Sequencing and timing of the blast given, or of a new blast of the active scenario (with
    ''' the project's sequencing and timing parameters) when none is given. The charges' blast ids
    ''' are recorded first; every close but OK puts them back and takes a new blast out again.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal blast As Blast)
        MyBase.New(globalSettings)
        InitializeComponent()
        Dim scenario As Scenario = _global.ActiveProject.ActiveScenario
        ' Paired with EventSuppressionEnd in createBlast_Closing, so the suppression lasts exactly
        ' as long as the dialog.
        _global.InteractionObject.EventSuppressionBegin(ProjectInteractionObject.SupppresionEventType.PrimingPointPropertyChanged)
        ' The snapshot is taken before any new blast is added, so a cancel returns every charge to
        ' the ids it had when the dialog opened.
        resetBlastSequence()
        Me.cancelled = True
        Me.previouslyActiveBlast = scenario.ActiveBlast
        If blast Is Nothing Then
            ' The name and color come from the scenario, so the new blast does not clash with
            ' existing ones.
            blast = New Blast(scenario.GetUniqueBlastName()) With {.Color = scenario.GetNextBlastColor()}
            ' The project's parameters are written back from this blast only in okButton_Click.
            blast.SequencingParameters = _global.ActiveProject.SequencingParameters.Clone
            blast.TimingParameters = _global.ActiveProject.TimingParameters.Clone
            scenario.Blasts.Add(blast)
            scenario.ActiveBlast = blast
            Me.clonedBlast = blast
        End If
        Me.blst = blast
        ' The blast is already in scenario.Blasts here, so blast.Index refers to its place in the
        ' scenario.
        Me.m_sequencingAndTiming = New SequencingAndTimingModule(blast, blast.Index)

        Me.BlastSequenceControl1.Scenario = scenario
        Me.BlastSequenceControl1.SequencingAndTimingModule = m_sequencingAndTiming
        Me.BlastSequenceControl1.SequencingParameters = blast.SequencingParameters
        Me.BlastSequenceControl1.TimingParameters = blast.TimingParameters
        Me.BlastTimingControl1.Scenario = scenario
        Me.BlastTimingControl1.Blast = blast
        Me.BlastTimingControl1.BlastId = blast.Index

        ' The delay fields and the two check boxes edit the blast's timing (TimingParameters holds
        ' no delay between primers, so that field stays unbound).
        m_bindingContainer = New Databinding.RecursiveDataBindingController(blast)
        m_bindingContainer.add(automaticTimingCheckbox, NameOf(blast.AutomaticTiming))
        With m_bindingContainer.BindingProperty(NameOf(blast.TimingParameters))
            .add(startingDelayField, NameOf(blast.TimingParameters.StartDelay))
            .add(delayBetweenHolesField, NameOf(blast.TimingParameters.InterholeDelay))
            .add(delayBetweenRowsField, NameOf(blast.TimingParameters.InterrowDelay))
            .add(delayBetweenDecksField, NameOf(blast.TimingParameters.InterdeckDelay))
            .add(calculatePrimerDelayCheckbox, NameOf(blast.TimingParameters.CalculatePrimerDelay))
        End With
        ' The PropertyChanged handlers are attached only after this call. Checking the radio
        ' buttons here fires their CheckedChanged handlers, which write the same codes back
        ' without triggering a re-time.
        setBlastControlsDisplay()

        AddHandler blast.SequencingParameters.PropertyChanged, AddressOf sequencingParameters_PropertyChanged
        AddHandler blast.TimingParameters.PropertyChanged, AddressOf timingParameters_PropertyChanged
        AddHandler BlastSequenceControl1.Paint, AddressOf blastSequenceControl_Paint
        ' The binding controller lives exactly as long as the form.
        AddHandler FormClosed, Sub() m_bindingContainer.Dispose()
    End Sub

    ''' <summary>
    ''' Maps the stored integer codes to controls. For example, FirstHole = 2 checks
    ''' middleHoleWeightRadioButton. A DeckOrder or NumberOfHolesAtOnce of 2 checks nothing and
    ''' leaves the designer's default selection.
    ''' </summary>
    Private Sub setBlastControlsDisplay()

        'Deck Order
        If Me.blst.SequencingParameters.DeckOrder = 0 Then
            toeToCollarButton.Checked = True
        ElseIf Me.blst.SequencingParameters.DeckOrder = 1 Then
            collarToToeRadioButton.Checked = True
        ElseIf Me.blst.SequencingParameters.DeckOrder = 2 Then
        End If
        'Hole Order
        If Me.blst.SequencingParameters.FirstHole = 0 Then
            longestHoleRadioButton.Checked = True
        ElseIf Me.blst.SequencingParameters.FirstHole = 1 Then
            middleHoleNumericallyRadioButton.Checked = True
        ElseIf Me.blst.SequencingParameters.FirstHole = 2 Then
            middleHoleWeightRadioButton.Checked = True
        ElseIf Me.blst.SequencingParameters.FirstHole = 3 Then
            longestBreakthroughRadioButton.Checked = True
        End If
        'Number of Holes
        If Me.blst.SequencingParameters.NumberOfHolesAtOnce = 0 Then
            singleDekRadioButton.Checked = True
        ElseIf Me.blst.SequencingParameters.NumberOfHolesAtOnce = 1 Then
            twoDecksAtOnceRadioButton.Checked = True
        ElseIf Me.blst.SequencingParameters.NumberOfHolesAtOnce = 2 Then
        ElseIf Me.blst.SequencingParameters.NumberOfHolesAtOnce = 3 Then
            userDefinedNumberOfChargesCheckBox.Checked = True
            ' The field is unlocked here as well, because userDefinedNumbersOfChargesChanged may
            ' not run if the box was already checked.
            userDefinedNumberOfChargesField.ReadOnly = False
        End If

        'Starting time and last charge.
        If Me.blst.TimingParameters.TimeAtBeginningOfPreviousRing = True Then
            Me.startAtBeginningRadioButton.Checked = True
        Else
            Me.startAtEndRadioButton.Checked = True
        End If

    End Sub


#End Region


    ''' <summary>
    ''' Deferred refresh: the work runs once per change flagged in onSequencingChangesMade, not on
    ''' every paint.
    ''' </summary>
    Private Sub blastSequenceControl_Paint(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If needToRefreshView Then

            ' OK stays disabled while the blast has no charges.
            Me.okButton.Enabled = (Me.blst.Charges.Count > 0)

            Me.BlastTimingControl1.refreshLayout()
            needToRefreshView = False

        End If

    End Sub

    ''' <summary>
    ''' Recomputes each charge's sequence and updates the rows at once. The OK button and the timing
    ''' layout wait for the next paint when NeedUpdateView is set.
    ''' </summary>
    Private Sub onSequencingChangesMade(ByVal sender As Object, ByVal e As ChangesMadeEventArgs)

        sequencingParametersChanged = True

        needToRefreshView = e.NeedUpdateView

        m_sequencingAndTiming.SequenceEachChargeInBlast()

        Me.blst.ChangesMade()

        Me.BlastSequenceControl1.updateAllRows()

    End Sub

    ''' <summary>
    ''' Walks the ring sets, ring entities, holes and charges and copies each BlastId into the
    ''' arrays. For example, two ring sets where the first has three ring entities give
    ''' existing_BlastIds a length of 2 and existing_BlastIds(0) a length of 3.
    ''' </summary>
    Private Sub resetBlastSequence()

        Dim thSm As Scenario = _global.ActiveProject.ActiveScenario
        'All this does is store the current blast ids of each charge, so that things can be
        'reset back to what they were when this dialog box was first shown.
        ReDim existing_BlastIds(thSm.RingSets.Count - 1)
        ReDim cloned_BlastIds(thSm.RingSets.Count - 1)
        For rs As Integer = 0 To thSm.RingSets.Count - 1
            Dim theRingSet As RingSet = thSm.RingSets.Item(rs)
            ' An upper bound of Count - 1 gives exactly Count elements. A count of zero gives an
            ' empty array.
            existing_BlastIds(rs) = New Integer(theRingSet.RingEntities.Count - 1)()() {}
            cloned_BlastIds(rs) = New Integer(theRingSet.RingEntities.Count - 1)()() {}
            For re As Integer = 0 To theRingSet.RingEntities.Count - 1
                Dim theRing As Ring = theRingSet.RingEntities.Item(re).Ring
                If Not theRing Is Nothing Then
                    existing_BlastIds(rs)(re) = New Integer(theRing.Holes.Count - 1)() {}
                    For h As Integer = 0 To theRing.Holes.Count - 1
                        Dim theHole As Hole = theRing.Holes.Item(h)
                        existing_BlastIds(rs)(re)(h) = New Integer(theHole.Charges.Count - 1) {}
                        For h2 As Integer = 0 To theHole.Charges.Count - 1
                            existing_BlastIds(rs)(re)(h)(h2) = theHole.Charges.Item(h2).BlastId
                        Next

                    Next
                    If Not theRing.Slot Is Nothing Then
                        cloned_BlastIds(rs)(re) = New Integer(theRing.Slot.Holes.Count - 1)() {}
                        For h As Integer = 0 To theRing.Slot.Holes.Count - 1
                            Dim theHole As Hole = theRing.Slot.Holes.Item(h)
                            cloned_BlastIds(rs)(re)(h) = New Integer(theHole.Charges.Count - 1) {}
                            For h2 As Integer = 0 To theHole.Charges.Count - 1
                                cloned_BlastIds(rs)(re)(h)(h2) = theHole.Charges.Item(h2).BlastId
                            Next
                        Next
                    Else
                        ' A ring without a slot gets a single Nothing entry, which
                        ' resetExistingBlastSequence never reads because it skips rings without a
                        ' slot.
                        cloned_BlastIds(rs)(re) = New Integer(0)() {}
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Writes the recorded ids back in the same walk order. It assumes the ring sets, rings, holes
    ''' and charges still match the counts seen by resetBlastSequence.
    ''' </summary>
    Private Sub resetExistingBlastSequence()

        Dim thSm As Scenario = _global.ActiveProject.ActiveScenario

        For rs As Integer = 0 To thSm.RingSets.Count - 1
            Dim theRingSet As RingSet = thSm.RingSets.Item(rs)
            For re As Integer = 0 To theRingSet.RingEntities.Count - 1
                Dim theRing As Ring = theRingSet.RingEntities.Item(re).Ring
                If Not theRing Is Nothing Then
                    For h As Integer = 0 To theRing.Holes.Count - 1
                        Dim theHole As Hole = theRing.Holes.Item(h)
                        For h2 As Integer = 0 To theHole.Charges.Count - 1
                            theHole.Charges.Item(h2).BlastId = existing_BlastIds(rs)(re)(h)(h2)
                        Next
                    Next
                    If Not theRing.Slot Is Nothing Then
                        For h As Integer = 0 To theRing.Slot.Holes.Count - 1
                            Dim theHole As Hole = theRing.Slot.Holes.Item(h)
                            For h2 As Integer = 0 To theHole.Charges.Count - 1
                                theHole.Charges.Item(h2).BlastId = cloned_BlastIds(rs)(re)(h)(h2)
                            Next
                        Next
                    End If
                End If
            Next
        Next

    End Sub

    Private Sub okButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click

        Dim blastState As UUBase.Common.OperationResult

        ' The dialog is accepted only if the scenario and blast pass the invalid-delay check.
        blastState = BlastHealthChecks.CheckForInvalidDelays(_global.ActiveProject.ActiveScenario, Me.blst)

        If blastState.Pass Then
            ' Cleared before Close so that createBlast_Closing keeps the blast and leaves the new
            ' charge ids in place.
            Me.cancelled = False

            ' The accepted settings become the project's parameters, which the constructor uses
            ' for the next new blast.
            _global.ActiveProject.TimingParameters = Me.blst.TimingParameters.Clone


            _global.ActiveProject.SequencingParameters = Me.blst.SequencingParameters.Clone

            Me.blst.ChangesMade()

            Me.Close()
        Else
            ' On failure the dialog stays open, and the check's Description is shown to explain
            ' which delays are invalid.
            TextBoxMessageForm.ShowMessage(Me, My.Resources.UI_Strings.str_The_blast_contains_delays_with,
                                           My.Resources.UI_Strings.str_Cannot_Create_Blast, blastState.Description)
        End If

    End Sub

    Private Sub abortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abortButton.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs when the form is first shown.
    ''' </summary>
    Private Sub closeForm() Handles Me.Shown

        If Me.m_HolesHaveBeenSelected Then Me.Close()

    End Sub

    ''' <summary>
    ''' Runs on every close, including OK. The cancel work happens only while cancelled is True.
    ''' </summary>
    Private Sub createBlast_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.cancelled Then

            If Not Me.clonedBlast Is Nothing Then
                ' Only a blast created by this dialog is deleted. An edited existing blast stays
                ' in the scenario.
                ScenarioExtensions.DeleteBlast(_global.ActiveProject.ActiveScenario, Me.clonedBlast)

                ' If other blasts remain, the earlier active blast is restored, which may itself
                ' be Nothing. With none left, no blast is active.
                If _global.ActiveProject.ActiveScenario.Blasts.Count > 0 Then
                    Me._global.ActiveProject.ActiveScenario.ActiveBlast = Me.previouslyActiveBlast
                Else
                    Me._global.ActiveProject.ActiveScenario.ActiveBlast = Nothing
                End If
            End If

            ' Runs for edits of an existing blast too, undoing any charge reassignment made while
            ' the dialog was open.
            Me.resetExistingBlastSequence()
        End If
        ' Runs on both accept and cancel, before the suppressed events are allowed again.
        ScenarioExtensions.UpdateBlastsChargeList(_global.ActiveProject.ActiveScenario)
        Me._global.InteractionObject.EventSuppressionEnd(ProjectInteractionObject.SupppresionEventType.PrimingPointPropertyChanged)

    End Sub

    ''' <summary>
    ''' Reassigning the same object forces the sequence control to redraw before the hole times are
    ''' recalculated.
    ''' </summary>
    Private Sub sequencingParameters_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        'Force timing control to refresh
        Me.BlastSequenceControl1.SequencingParameters = Me.blst.SequencingParameters
        Me.calculateHoleTimes()

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the button that loses its check and the one that gains it, so
    ''' each handler writes only when its own button is checked. Hole-count codes: 0 single deck, 1
    ''' two decks, 3 user defined.
    ''' </summary>
    Private Sub twoDeks_AtOnce_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles twoDecksAtOnceRadioButton.CheckedChanged

        If Me.twoDecksAtOnceRadioButton.Checked Then
            Me.blst.SequencingParameters.NumberOfHolesAtOnce = 1
        End If

    End Sub

    Private Sub single_Dek_radioButton_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles singleDekRadioButton.CheckedChanged

        If Me.singleDekRadioButton.Checked Then
            Me.blst.SequencingParameters.NumberOfHolesAtOnce = 0
        End If

    End Sub

    ''' <summary>
    ''' First-hole codes: 0 longest, 1 middle by number, 2 middle by weight, 3 longest breakthrough.
    ''' </summary>
    Private Sub longestHole_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles longestHoleRadioButton.CheckedChanged

        If Me.longestHoleRadioButton.Checked Then
            Me.blst.SequencingParameters.FirstHole = 0
        End If

    End Sub

    Private Sub middleHole_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles middleHoleNumericallyRadioButton.CheckedChanged

        If Me.middleHoleNumericallyRadioButton.Checked Then
            Me.blst.SequencingParameters.FirstHole = 1
        End If

    End Sub

    Private Sub middleHoleWeight_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles middleHoleWeightRadioButton.CheckedChanged

        If Me.middleHoleWeightRadioButton.Checked Then
            Me.blst.SequencingParameters.FirstHole = 2
        End If

    End Sub

    Private Sub longestBreakthroughChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles longestBreakthroughRadioButton.CheckedChanged

        If Me.longestBreakthroughRadioButton.Checked Then
            Me.blst.SequencingParameters.FirstHole = 3
        End If

    End Sub

    ''' <summary>
    ''' Deck-order codes: 0 toe to collar, 1 collar to toe.
    ''' </summary>
    Private Sub toeToCollarCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toeToCollarButton.CheckedChanged

        If Me.toeToCollarButton.Checked Then
            Me.blst.SequencingParameters.DeckOrder = 0
        End If

    End Sub

    Private Sub collarToToeCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles collarToToeRadioButton.CheckedChanged

        If Me.collarToToeRadioButton.Checked Then
            Me.blst.SequencingParameters.DeckOrder = 1
        End If

    End Sub

    ''' <summary>
    ''' Setting the code to 3 unchecks neither radio button. Only checking the box stores 3, and
    ''' unchecking it leaves the stored code unchanged.
    ''' </summary>
    Private Sub userDefinedNumbersOfChargesChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles userDefinedNumberOfChargesCheckBox.CheckedChanged

        'If the userDefinedNumberOfChargesCheckBox is checked, enable userDefinedNumberOfChargesField.
        Me.userDefinedNumberOfChargesField.ReadOnly = Not Me.userDefinedNumberOfChargesCheckBox.Checked

        If Me.userDefinedNumberOfChargesCheckBox.Checked Then
            Me.blst.SequencingParameters.NumberOfHolesAtOnce = 3
        End If

    End Sub

    ''' <summary>
    ''' Reached for every TimingParameters property change, including bound field edits. Hole times
    ''' are recalculated only under automatic timing.
    ''' </summary>
    Private Sub timingParameters_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        Me.BlastSequenceControl1.SequencingParameters = Me.blst.SequencingParameters

        If Me.blst.AutomaticTiming Then
            Me.calculateHoleTimes()
        End If

    End Sub

    ''' <summary>
    ''' Re-times with the current parameters and then re-sequences the charges. A
    ''' SequencingException is shown to the user and the re-sequence still runs. Any other exception
    ''' is rethrown.
    ''' </summary>
    Private Sub calculateHoleTimes()

        If Me.blst.AutomaticTiming Then
            If Not Me.blst.TimingParameters Is Nothing Then
                Try
                    Me.m_sequencingAndTiming.reTime(Me.blst.TimingParameters, Me.blst.SequencingParameters)
                Catch ex As SequencingException
                    MessageBox.Show(Me, ex.Message, My.Resources.UI_Strings.str_Sequencing_Error)
                Catch ex As Exception
                    Throw
                End Try

                Me.m_sequencingAndTiming.SequenceEachChargeInBlast()

                Me.BlastTimingControl1.refreshLayout()
                Me.BlastSequenceControl1.updateAllRows()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs after each delay field loses focus with a valid value. This also covers
    ''' delayBetweenPrimersField, which is not bound.
    ''' </summary>
    Private Sub delayField_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles delayBetweenHolesField.Validated, delayBetweenRowsField.Validated, delayBetweenPrimersField.Validated, delayBetweenDecksField.Validated, startingDelayField.Validated

        If Me.blst.AutomaticTiming Then
            Me.calculateHoleTimes()
        End If

        If sequencingParametersChanged Then
            Me.BlastTimingControl1.refreshLayout()
        End If

    End Sub

    Private Sub automaticTimingCheckboxChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles automaticTimingCheckbox.CheckedChanged

        ' Unchecking leaves the current hole times as they are.
        If Me.automaticTimingCheckbox.Checked Then calculateHoleTimes()

    End Sub

    Private Sub calculatePrimerDelayCheckboxChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calculatePrimerDelayCheckbox.CheckedChanged
        ' The primer delay can be typed only while it is not calculated automatically.
        Me.delayBetweenPrimersField.IsEditable = Not Me.calculatePrimerDelayCheckbox.Checked
    End Sub

    Private Sub startAtBeginningRadioButtonChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles startAtBeginningRadioButton.CheckedChanged

        ' The two start-time radio buttons share TimeAtBeginningOfPreviousRing. Only the checked
        ' one writes it.
        If Me.startAtBeginningRadioButton.Checked Then Me.blst.TimingParameters.TimeAtBeginningOfPreviousRing = True

    End Sub

    Private Sub startAtEndRadioButtonChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles startAtEndRadioButton.CheckedChanged

        If Me.startAtEndRadioButton.Checked Then
            Me.blst.TimingParameters.TimeAtBeginningOfPreviousRing = False
        End If

    End Sub

    ''' <summary>
    ''' The setter repaints the tab backgrounds only when the color actually changes.
    ''' </summary>
    Public Property GradientEndColor As Color
        Get
            Return m_gradientEndColor
        End Get
        Set(ByVal value As Color)
            If m_gradientEndColor <> value Then
                m_gradientEndColor = value
                SetTabControlBackground(TabControl1, GradientPanel1.StartColor, m_gradientEndColor, GradientPanel1.Size.Height)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Takes the fraction of divisions at which the tab control's bottom edge falls and uses it to
    ''' interpolate the end color. For example, Y = 40 and Height = 160 give tabBottom = 200, and
    ''' with divisions = 400 the fraction is 0.5. The division is floating point, so a zero height
    ''' gives infinity or NaN rather than an error.
    ''' </summary>
    Private Sub SetTabControlBackground(ByVal tcTabs As TabControl, ByVal startColor As Color, ByVal endColor As Color, ByVal divisions As Integer)
        'This calculates where the bottom edge of the TabControl should be, assuming that it is right below its top edge.
        Dim tabBottom As Integer = tcTabs.Location.Y + tcTabs.Size.Height

        'Get array of panels we are going to fix.
        Dim panels As GradientPanel() = New GradientPanel() {GradientPanel2, GradientPanel3}
        Dim gpCounter As Integer
        For gpCounter = 0 To panels.Length - 1
            Dim gp As GradientPanel = panels(gpCounter)
            'Set startColor to White as otherwise we basically end up with an extra section of the gradient that dominates the TabControl.
            'Set the gradient panels each to a gradient beginning white and ending with a color interpolated to match the gradient at the bottom of the tab control.
            gp.StartColor = Color.White
            gp.EndColor = ColorUtilities.LinearColorInterpolation(tabBottom / divisions, endColor, startColor)
        Next

    End Sub

    ''' <summary>
    ''' Opens the help topic for this window when the title-bar help button is clicked.
    ''' </summary>
    Private Sub CreateBlastForm2_HelpRequested(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(HelpTopicIds.IDH_TOPIC_CREATE_A_NEW_BLAST_WINDOW)
    End Sub
End Class
