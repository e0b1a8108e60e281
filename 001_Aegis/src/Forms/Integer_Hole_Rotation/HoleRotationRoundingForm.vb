' Edits the settings for rounding ring hole rotations to integer values and passes them to a
' controller, which holds the state and performs the rotation. The constructor first loads saved
' settings from the global string map into the controller, then sets up the inputs, so the inputs
' start from those saved values. Three inputs are two-way bound to controller properties, and the
' combo boxes push their values from their change handlers. Controller property changes set the
' slot label and the enabled state of Accept and OK, and also set the _filledOutChanged flag. On
' close, OK applies any pending change and writes the settings back to the string map, while any
' other close asks the controller to restore the ring set.
Imports Lansaren.Data
Imports Aegis.Utilities
Imports calmeZo.Utilities.Helpers

Namespace Forms.Integer_Hole_Rotation
Partial Public Class HoleRotationRoundingForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Set by every watched controller property change and cleared after Accept applies the
    ''' rotations, so it marks input that has not yet been applied.
    ''' </summary>
    Private _filledOutChanged As Boolean
    ''' <summary>
    ''' Set only by OK when the controller is filled out; FormClosing reads it to choose between
    ''' applying and saving, or restoring the ring set.
    ''' </summary>
    Private _okayPressed As Boolean
    Private _acceptPressed As Boolean
    Private _controller As HoleRotationRoundingFormController

    ''' <summary>Integer hole rotations for the rings of the active ring set, with the settings last kept with OK.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The controller works on the active scenario of the active project, and it must exist
        ' before the next three calls, which all reach it through Controller.
        _controller = New HoleRotationRoundingFormController(globalSettings.ActiveProject.ActiveScenario)
        ' Runs before SetupDUIs because the unit inputs take their decimal digits from the
        ' controller values loaded here.
        PersistFromApp()
        SetupDUIs()
        SetupDataBindings()
        SelectableRingObjectsTree1.UpdateTree(_controller.RingSet, False)
        ' The handlers are attached only after loading and binding, so the property changes raised
        ' during setup neither mark the form as changed nor enable the buttons.
        AddHandler _controller.PropertyChanged, AddressOf HandleControllerOnPropertyChanged
        AddHandler _controller.RingRotationError, AddressOf _controller_OnError
        AddHandler _controller.SelectedRingSetUpdated, AddressOf _rootController_RingSetChanged
        AddHandler FormClosing, AddressOf HoleRotationRoundingForm_FormClosing
        AddHandler MyBase.HelpButtonClicked, AddressOf Dialog_HelpRequested
    End Sub

#Region "Private Functions"


    ''' <summary>
    ''' Sets up the unit inputs
    ''' </summary>
    Private Sub SetupDUIs()

        ' Toe Spacing
        ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {dui_toe_spacing},
                                     New UUBase.Common.Math.Units.LengthConverter(1), 1, 3,
                                     Controller.Metric,
                                     Controller.NumDecimalDigits)

        ' Angle
        'Note: The rounding provider specifies how much accuracy should be used in the calculation
        angletxt_starting_angle.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.NearestIntegerPower, Math.Pow(10.0, -1 * Controller.NumDecimalDigits))
        'Note: The angular convention specifies what the value is in...and how the conversion takes place. 
        angletxt_starting_angle.AngularConvention = If(Controller Is Nothing OrElse Controller.RingSet Is Nothing OrElse Controller.RingSet.Drill Is Nothing _
            OrElse Controller.RingSet.Drill.RotationAngularConvention Is Nothing, Nothing, _
            Controller.RingSet.Drill.RotationAngularConvention)

    End Sub

    ''' <summary>
    ''' Each input's bindings are cleared before adding, so a repeated call cannot leave two
    ''' bindings on Value. OnPropertyChanged writes to the controller as soon as the input value
    ''' changes, not when focus leaves the input.
    ''' </summary>
    Private Sub SetupDataBindings()

        With dui_toe_spacing
            .DataBindings.Clear()
            .DataBindings.Add(New Binding("Value", Controller, "ToeSpacing", True, DataSourceUpdateMode.OnPropertyChanged))
        End With

        With angletxt_starting_angle
            .DataBindings.Clear()
            .DataBindings.Add(New Binding("Value", Controller, "StartingAngle", True, DataSourceUpdateMode.OnPropertyChanged))
        End With

        With dui_roundto
            .DataBindings.Clear()
            .DataBindings.Add(New Binding("Value", Controller, "RoundTo", True, DataSourceUpdateMode.OnPropertyChanged))
        End With
    End Sub


#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Serves as the data source for the bindings and as the access point for every handler in the
    ''' form.
    ''' </summary>
    Public ReadOnly Property Controller As HoleRotationRoundingFormController
        Get
            Return _controller
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Shows the specific help topic when user press help button
    ''' </summary>
    Private Sub Dialog_HelpRequested(sender As Object, e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_INTEGER_HOLE_ROTATION_WINDOW)
    End Sub

    ''' <summary>
    ''' Each recursive check sends the tree's whole current selection to the controller, replacing
    ''' the previous one.
    ''' </summary>
    Private Sub SelectedRingsAfterRecursiveCheck(sender As Object, e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles SelectableRingObjectsTree1.AfterRecursiveCheck

        If _controller IsNot Nothing Then

            _controller.UpdateSelectedRings(SelectableRingObjectsTree1.GetSelectedRings())
        End If

    End Sub

    ''' <summary>
    ''' Display an error message when rotation cannot be completed
    ''' </summary>
    Private Sub _controller_OnError(sender As Object, e As RotationErrorEventArgs)
        MessageBox.Show(e.Message, My.Resources.UI_Strings.str_Operation_could_not_be_completed, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        ' Runs after the user dismisses the message, so the ring set is restored only after the
        ' error has been shown.
        Me.Controller.RestoreRingset()
    End Sub

    Private Sub _rootController_RingSetChanged(sender As Object, e As System.EventArgs)

        ' Rebuilds the tree from the global active scenario's active ring set, not from the
        ' controller's RingSet used in the constructor.
        SelectableRingObjectsTree1.UpdateTree(_global.ActiveProject.ActiveScenario.ActiveRingSet, False)

    End Sub


    ''' <summary>
    ''' For any watched input, the slot label shows when at least one selected ring has a Slot. For
    ''' example, with three selected rings where only the second has a slot, the loop stops at the
    ''' second and shows the label, while an empty or Nothing selection hides it. A "Units" change
    ''' re-runs SetupDUIs so the inputs follow the new settings.
    ''' </summary>
    Private Sub HandleControllerOnPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "StartingAngle", "ToeSpacing", "SelectedRings", "RoundTo", "StartingHole", "StartRoundingFromSlot"
                Dim isSlot As Boolean = False
                If Controller.SelectedRings IsNot Nothing Then
                    If Controller.SelectedRings.Count > 0 Then
                        For Each rinfo In Controller.SelectedRings

                            If rinfo.Ring.Slot IsNot Nothing Then
                                isSlot = True
                                Exit For
                            End If
                        Next
                    End If

                End If

                lbl_slot_re_drill.Visible = isSlot
                ' Any watched change marks the input as pending, even one that leaves FilledOut
                ' false.
                _filledOutChanged = True
                If Controller.FilledOut Then
                    btn_accept.Enabled = True
                    btn_ok.Enabled = True
                Else
                    btn_accept.Enabled = False
                    btn_ok.Enabled = False
                End If

            Case "Units"
                SetupDUIs()

        End Select

    End Sub

#Region "Control Events"

    Private Sub cbo_start_hole_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_start_hole.SelectedIndexChanged
        ' The start-angle panel is shown only when the starting hole is chosen by angle.
        Controller.StartingHole = DirectCast(cbo_start_hole.SelectedEnumValue, RingEntityRoundedRotationAngles.StartingHole)
        panel_start_angle.Visible = (Controller.StartingHole = RingEntityRoundedRotationAngles.StartingHole.Angle)
    End Sub

    Private Sub cbo_slot_override_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_slot_override.SelectedIndexChanged
        Me.Controller.StartRoundingFromSlot = DirectCast(cbo_slot_override.SelectedEnumValue, HoleRotationRoundingForm.IntegerHoleRotationStartingPoint)
    End Sub

    ''' <summary>
    ''' A successful apply disables Accept but leaves OK enabled. A click with nothing pending, or
    ''' with the controller not filled out, disables both buttons until the next watched property
    ''' change.
    ''' </summary>
    Private Sub btn_accept_Click(sender As Object, e As EventArgs) Handles btn_accept.Click
        _acceptPressed = True
        If Controller.FilledOut AndAlso _filledOutChanged Then

            Controller.UpdateSelectedRingsRotations()
            _filledOutChanged = False
            btn_accept.Enabled = False
        Else
            btn_accept.Enabled = False
            btn_ok.Enabled = False
        End If
    End Sub

    Private Sub Btn_cancel_Click(sender As Object, e As EventArgs) Handles Btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        ' When the controller is not filled out, OK does nothing and the form stays open.
        If Controller.FilledOut Then
            _okayPressed = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closing through OK applies any pending change through the Accept handler and then saves the
    ''' settings. Cancel, the window's close box, or any other close calls RestoreRingset instead,
    ''' even after Accept has been used.
    ''' </summary>
    Private Sub HoleRotationRoundingForm_FormClosing(sender As Object, e As FormClosingEventArgs)
        If _okayPressed Then
            If _filledOutChanged Then
                btn_accept_Click(sender, e)
            End If
            PersistBlastGeomValuesToMap()
        Else
            Me.Controller.RestoreRingset()
        End If

    End Sub

#End Region

    Private Sub PersistFromApp()

        ' Each setting falls back to a default when missing from the map: 3 decimal digits, units
        ' 0, StartingHole 0, StartRoundingFromSlot 0 (Normal) and RoundTo 1.0.
        Me.Controller.NumDecimalDigits = DictionaryHelpers.RetrieveValueFromDictionary(Of Integer)(_global.StringMap, "NumDecimalDigits", 3)
        Me.Controller.Units = CType(DictionaryHelpers.RetrieveValueFromDictionary(Of Integer)(_global.StringMap, "Units", 0), UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType)
        Me.Controller.StartingHole = CType(DictionaryHelpers.RetrieveValueFromDictionary(Of Integer)(_global.StringMap, "StartingHole", 0), RingEntityRoundedRotationAngles.StartingHole)
        Me.Controller.StartRoundingFromSlot = CType(DictionaryHelpers.RetrieveValueFromDictionary(Of Integer)(_global.StringMap, "StartRoundingFromSlot", 0), HoleRotationRoundingForm.IntegerHoleRotationStartingPoint)
        Me.Controller.RoundTo = DictionaryHelpers.RetrieveValueFromDictionary(Of Double)(_global.StringMap, "RoundTo", 1.0)

    End Sub


    ''' <summary>
    ''' Writes the rounding settings to the string map
    ''' </summary>
    Private Sub PersistBlastGeomValuesToMap()

        ' Numbers are written with the invariant culture, so a RoundTo of 0.5 is stored as "0.5"
        ' whatever the current culture's decimal separator is.
        _global.StringMap("NumDecimalDigits") = Me.Controller.NumDecimalDigits.ToString(System.Globalization.CultureInfo.InvariantCulture)
        ' Units is stored as its integer value, as PersistFromApp reads it back as an Integer.
        _global.StringMap("Units") = CType(Me.Controller.Units, Integer).ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap("StartingHole") = CType(Me.Controller.StartingHole, Integer).ToString(System.Globalization.CultureInfo.InvariantCulture)
        _global.StringMap("StartRoundingFromSlot") = CType(Me.Controller.StartRoundingFromSlot, Integer).ToString()
        _global.StringMap("RoundTo") = Me.Controller.RoundTo.ToString(System.Globalization.CultureInfo.InvariantCulture)

    End Sub

    ''' <summary>
    ''' The integer values of these members (Normal 0, Slot 1) are what get stored under
    ''' StartRoundingFromSlot, so reordering the members would change the meaning of saved settings.
    ''' </summary>
    Public Enum IntegerHoleRotationStartingPoint
        <LocalizableDescription("str_Consider_it_a_Hole")>
        Normal
        <LocalizableDescription("str_Start_From_Slot")>
        Slot
    End Enum

End Class
End Namespace
