' Binds a user control to an attenuation calculator controller: user edits (combo selections,
' validated numeric inputs, grid buttons, option-menu events) are pushed into the controller, and
' every PropertyChanged raised by the controller rebuilds the double-log chart, refreshes the
' warnings, the rock error label and the row count, and rewrites all displayed values. The
' controller is either passed to the constructor or created lazily by the Controller property, and
' both paths go through Attach so the two change handlers are registered exactly once per
' controller. The data-entry combo decides which inputs are editable: in custom mode the slope and
' intercept are typed or taken from a rock-strength preset, otherwise they are read-only and
' panels for calculated values are shown. Unit and decimal-digit changes are fanned out to all
' child inputs through ControlExtensions and mirrored on the chart.
Imports UUBase.Extensions
Imports UUBase.Common.Math.Units

Partial Public Class AttenuationControl
    Inherits ControlledControl

    ''' <summary>
    ''' A negative intercept both turns the input's highlight to the error state and shows the
    ''' warning label; a NaN value compares False with zero, so it produces no warning.
    ''' </summary>
    Private Sub UpdateKValueWarning()
        dui_k_value_intercept.DisplayState = If(Controller.KValue < 0, CalteNor.IDisplayErrorHighlight.State.Errors, CalteNor.IDisplayErrorHighlight.State.Normal)
        lbl_intercept_warning.Text = My.Resources.UI_Strings.str_the_Calcaulated_intercept_value
        lbl_intercept_warning.Visible = Controller.KValue < 0
    End Sub

    ''' <summary>
    ''' Same rule as the intercept warning, applied to the slope: any value below zero flags the
    ''' input and shows the label.
    ''' </summary>
    Private Sub UpdateBValueWarning()
        dui_b_value_slope.DisplayState = If(Controller.BValue < 0, CalteNor.IDisplayErrorHighlight.State.Errors, CalteNor.IDisplayErrorHighlight.State.Normal)
        lbl_slope_warning.Text = My.Resources.UI_Strings.str_Slope_value_is_invalid_please_enter
        lbl_slope_warning.Visible = Controller.BValue < 0
    End Sub

    ''' <summary>
    ''' Runs after every controller property change (registered in Attach), so the chart, warnings,
    ''' error label, row count and, through UpdateItemCount, every input value are refreshed on each
    ''' change.
    ''' </summary>
    Private Sub AttenuationControl_ControllerPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

        If Controller Is Nothing Then Return

        ' The line list is rebuilt from scratch each time, so a line the model no longer holds
        ' disappears from the chart instead of lingering.
        DoubleLogChartControl1.LineSetList.Clear()

        'Update Line Controls
        If Controller.AttenuationModel IsNot Nothing AndAlso Controller.AttenuationModel.AttenuationLineData IsNot Nothing Then
            DoubleLogChartControl1.LineSetList.Add(Controller.AttenuationModel.AttenuationLineData)
        End If

        If Controller.AttenuationModel IsNot Nothing AndAlso Controller.AttenuationModel.OverlayAttenuationLineData IsNot Nothing Then
            DoubleLogChartControl1.LineSetList.Add(Controller.AttenuationModel.OverlayAttenuationLineData)
            ' The overlay was just appended, so the last element is the overlay line; tagging it
            ' lets the chart tell it apart from the measured attenuation line.
            DoubleLogChartControl1.LineSetList(DoubleLogChartControl1.LineSetList.Count - 1).NameTag = AttenuationOverlayTag
        End If

        ' Redraws only once, after both lines are in the list.
        DoubleLogChartControl1.UpdatePlot()

        UpdateBValueWarning()
        UpdateKValueWarning()
        'update error

        UpdateRockErrorState()

        'Update Change Counters
        UpdateItemCount()

    End Sub

    ''' <summary>
    ''' Update the selected explosive
    ''' </summary>
    Private Sub UpdateExplosive(sender As Object, e As EventArgs)
        'Update the UI -> Controller
        Controller.SelectedExplosive = cbo_explosive.SelectedExplosive

        ' The view and calculator buttons are useful only with an explosive, so they are hidden
        ' whenever the selection is cleared.
        btn_open_explosive.Visible = Controller.SelectedExplosive IsNot Nothing
        btn_open_explosive_calculator.Visible = Controller.SelectedExplosive IsNot Nothing
    End Sub

    Private Sub btn_open_explosive_Click(sender As Object, e As EventArgs) Handles btn_open_explosive.Click
        Dim explosive As UUBase.Common.Core.Explosive = Controller.SelectedExplosive

        ' Guards against a click arriving while no explosive is selected.
        If explosive Is Nothing Then Return

        Dim explosiveView As New DBAdmin.Explosive.ExplosiveReadonlyView(_global, explosive)

        ' The modal view is disposed as soon as the dialog closes.
        Using explosiveView
            explosiveView.StartPosition = FormStartPosition.CenterParent
            explosiveView.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btn_open_explosive_calculator_Click(sender As Object, e As EventArgs) Handles btn_open_explosive_calculator.Click
        Dim explosive As UUBase.Common.Core.Explosive = Controller.SelectedExplosive

        If explosive Is Nothing Then Return

        ' The explosive is handed over with NaN as the third argument; the form is modal and
        ' disposed when closed.
        Using form As New VODPatternCalculatorForm(_global, explosive, Double.NaN)
            form.StartPosition = FormStartPosition.CenterParent
            form.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Pushes the selected rock into the controller first, so the heading and rock character below
    ''' read the new rock.
    ''' </summary>
    Private Sub UpdateRock(sender As Object, e As EventArgs)
        'Update the UI -> Controller
        Controller.Rock = cbo_rock.SelectedRock

        UpdateRockName()

        btn_open_rock.Visible = Controller.Rock IsNot Nothing

        ' Re-applies the rock type in custom mode and refreshes every displayed value, including
        ' the rock properties that now come from the new rock.
        UpdateRockCharacter()

    End Sub

    ''' <summary>
    ''' The options form receives the chart control itself, so its settings act on the live chart.
    ''' </summary>
    Private Sub btn_options_options_button_clicked(sender As Object, e As EventArgs)
        'Show Attenuation Options Form
        Using form As New AttenuationChartOptionsForm(Me._global, DoubleLogChartControl1)

            form.ShowDialog(Me)

        End Using

    End Sub

    Private Sub btn_clear_all_Click(sender As Object, e As EventArgs) Handles btn_clear_all.Click
        ' The second button (Cancel) is the default, so pressing Enter keeps the inputs.
        If MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_all_of1, My.Resources.UI_Strings.str_Delete_Inputs, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Return

        ' Setting these indexes raises their SelectedIndexChanged handlers; index 2 of the
        ' data-entry combo switches the control into custom entry before the controller is
        ' cleared.
        cbo_rock.SelectedIndex = 0
        cbo_data_entry.SelectedIndex = 2

        cbo_explosive.SelectedIndex = 0
        ' Clearing the controller comes last, so its change notifications redraw the control after
        ' the combos have been reset.
        Controller.Clear()

    End Sub

    Private Sub btn_delete_row_Click(sender As Object, e As EventArgs) Handles btn_delete_row.Click
        AttenuationGrid1.DeleteSelectedRows()
    End Sub

    ''' <summary>
    ''' The controller owns the digit count; it is read back after the change and pushed to every
    ''' child input and to the chart so all show the same precision.
    ''' </summary>
    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click

        Controller.DecreaseDecimalDigits()

        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)

        DoubleLogChartControl1.DisplayedDigits = Controller.NumDecimalDigits

    End Sub

    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click

        Controller.IncreaseDecimalDigits()

        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)

        DoubleLogChartControl1.DisplayedDigits = Controller.NumDecimalDigits

    End Sub

    ''' <summary>
    ''' Takes the unit choice from the options button, re-initializes the unit inputs, then toggles
    ''' the per-input unit selectors.
    ''' </summary>
    Private Sub UpdateUnits(e As EventArgs)

        Me.Units = Me.btn_options.Units

        UpdateUnitsOfMeasure()
        ControlExtensions.ShowUnitSelectors(Me, btn_options.ShowUnitSelectors)

        If Me.Units <> UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Mixed Then
            ' Base units are used when the choice is Base and the control displays base units, or
            ' when it is Bench; e.g. Units = Bench gives True whatever DisplayBaseUnits is. In
            ' Mixed mode the combos keep their current units.
            cbo_explosive.DisplayBaseUnits = (Me.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Base AndAlso Me.DisplayBaseUnits) OrElse (Me.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Bench)
        End If


        ' Mixed leaves the rock combo's units as they are; otherwise it follows the same rule as
        ' the explosive combo.
        If Me.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Mixed Then Return 'check for units change

        cbo_rock.DisplayBaseUnits = (Me.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Base AndAlso Me.DisplayBaseUnits) OrElse (Me.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Bench)
    End Sub

    Private Sub btn_options_show_trailing_zeroes_checked_changed(sender As Object, e As EventArgs)

        ControlExtensions.ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)

    End Sub

    Private Sub btn_options_metric_checked_changed(sender As Object, e As EventArgs)

        DoubleLogChartControl1.DisplayBaseUnits = btn_options.MetricChecked

    End Sub

    Private Sub btn_grid_copy_Click(sender As Object, e As EventArgs) Handles btn_grid_copy.Click
        AttenuationGrid1.CopyCells()
    End Sub

    Private Sub btn_grid_paste_Click(sender As Object, e As EventArgs) Handles btn_grid_paste.Click
        AttenuationGrid1.PastePressed()
    End Sub

    ''' <summary>
    ''' Index 2 is custom entry, index 1 sets the controller's simple entry, and any other index
    ''' turns off both simple and custom entry; each branch sets the controller flags, which the
    ''' shared code after the If then reads.
    ''' </summary>
    Private Sub cbo_data_entry_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_data_entry.SelectedIndexChanged

        'Custom entry: the slope and intercept are entered directly
        If cbo_data_entry.SelectedIndex = 2 Then

            Controller.IsCustomDataEntry = True

            'make the rock property group visible again
            panel_rock_type.Visible = True

            dui_b_value_slope.IsInputReadOnly = False

            ' In custom mode the slope and intercept can be typed only when the Custom rock type is
            ' selected; any other rock type keeps them read-only.
            dui_b_value_slope.IsInputReadOnly = Not cbo_rock_type.SelectedIndex = RockStrengthPresets.RockStrengthType.Custom

            dui_k_value_intercept.IsInputReadOnly = Not cbo_rock_type.SelectedIndex = RockStrengthPresets.RockStrengthType.Custom

        ElseIf cbo_data_entry.SelectedIndex = 1 Then

            'disable rock entry parameters by hiding the buttons
            dui_k_value_intercept.ShowPushButton = False
            dui_k_value_pressure.ShowPushButton = False

            dui_k_value_intercept.IsInputReadOnly = True
            dui_k_value_pressure.IsInputReadOnly = True
            dui_b_value_slope.IsInputReadOnly = True

            Controller.IsSimpleDataEntry = True
            Controller.IsCustomDataEntry = False

            'make the rock property group invisible
            panel_rock_type.Visible = False

        Else

            dui_k_value_intercept.ShowPushButton = False
            dui_k_value_pressure.ShowPushButton = False

            dui_k_value_intercept.IsInputReadOnly = True
            dui_k_value_pressure.IsInputReadOnly = True
            dui_b_value_slope.IsInputReadOnly = True

            Controller.IsSimpleDataEntry = False
            Controller.IsCustomDataEntry = False

            panel_rock_type.Visible = False

        End If
        ' The panels and sub-heading for calculated values are shown only when the values are not
        ' typed in custom mode.
        PanelEx4.Visible = Not Controller.IsCustomDataEntry
        PanelEx5.Visible = Not Controller.IsCustomDataEntry
        lbl_enterable_values_sub_heading.Visible = Not Controller.IsCustomDataEntry
        PanelEx2.Visible = Not Controller.IsCustomDataEntry


        ' The heading reads "Custom Values" in custom entry and "Calculated Values" otherwise.
        lbl_calculated_values_sub_heading.Text = If(Controller.IsCustomDataEntry, My.Resources.UI_Strings.str_Custom_Values, My.Resources.UI_Strings.str_Calculated_Values)
        'make the inputs look editable
        dui_k_value_intercept.ShowRequiredInputHighlight = Controller.IsCustomDataEntry
        dui_k_value_pressure.ShowRequiredInputHighlight = Controller.IsCustomDataEntry
        dui_b_value_slope.ShowRequiredInputHighlight = Controller.IsCustomDataEntry

        'Handle Status
        UpdateRockCharacter()
    End Sub

    Private Sub btn_import_attenuation_data_Click(sender As Object, e As EventArgs) Handles btn_import_csv_data.Click
        ' Switches to data-entry index 1 before the file dialog opens, so the control leaves
        ' custom entry even if the dialog is cancelled.
        cbo_data_entry.SelectedIndex = 1

        Dim filepath = Common.UserPrompts.OpenFileDialogPrompt(Nothing, My.Resources.UI_Strings.str_Open1, AttenuationFileFilter, ProjectConstants.DefaultAttenuationFolderPath)

        Try

            ' A cancelled dialog returns an empty path; returning inside Try leaves the controller
            ' untouched.
            If String.IsNullOrEmpty(filepath) Then Return

            Controller.LoadDataFromFile(filepath)

            ' Reached only when loading succeeded, so the stored file name always belongs to data
            ' that loaded; any exception skips it and is reported below.
            Controller.CurrentAttenuationFileName = New AttenuationController.DataFileName(filepath)

        Catch ex As Exception

            ' The exception's message is shown in a modal error box with this control as owner;
            ' the import is abandoned.
            MessageBox.Show(Me, ex.Message, My.Resources.UI_Strings.str_Error_Importing_Data, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub

    Private Sub btn_export_attenuation_data_Click(sender As Object, e As EventArgs) Handles btn_export_csv_data.Click
        Controller.Save()
    End Sub

    Private Sub cbo_data_entry_method_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_data_entry_method.SelectedIndexChanged

        ' Index 1 selects PPV entry; the controller flag is set before the edit modes below are
        ' changed.
        Controller.IsPPVDataEntry = Me.cbo_data_entry_method.SelectedIndex = 1

        'Get PPV Value
        If Me.cbo_data_entry_method.SelectedIndex = 1 Then
            ' The overlay edit mode always follows the entry method, while the main intercept's
            ' mode changes only when the data-entry combo is at index 3.
            AllowEditOverlayPPV = True
            If Me.cbo_data_entry.SelectedIndex = 3 Then
                AllowEditPPV = True
            End If
        Else
            AllowEditOverlayPPV = False
            If Me.cbo_data_entry.SelectedIndex = 3 Then
                AllowEditPPV = False
            End If
        End If

    End Sub

    Private Sub dui_overlay_k_value_PushButtonClick(sender As Object, e As EventArgs) Handles dui_overlay_k_value.PushButtonClick
        ' Each push-button click toggles between typing the overlay intercept as a PPV and as a
        ' pressure; the setter swaps which input is read-only.
        AllowEditOverlayPPV = Not AllowEditOverlayPPV
    End Sub

    Private Sub dui_overlay_ppv_PushButtonClick(sender As Object, e As EventArgs)
        AllowEditOverlayPPV = Not AllowEditOverlayPPV
    End Sub


    Private Sub dui_k_value_pressure_PushButtonClick(sender As Object, e As EventArgs) Handles dui_k_value_pressure.PushButtonClick
        ' Toggles the main intercept between PPV and pressure input; the setter still keeps both
        ' read-only outside custom entry.
        AllowEditPPV = Not AllowEditPPV
    End Sub

    Private Sub dui_ppv_PushButtonClick(sender As Object, e As EventArgs)
        AllowEditPPV = Not AllowEditPPV
    End Sub

    Private Sub InputControl_ClearSelectedCellsButtonPressed(sender As Object, e As EventArgs) Handles btn_clear_selection.Click
        AttenuationGrid1.ClearSelectedCells()
    End Sub

    Private Sub btn_show_additional_values_CheckedChanged(sender As Object, e As EventArgs) Handles btn_show_additional_values.CheckedChanged
        ' Shows or hides the panel of extra rock properties with the toggle button's state.
        panel_rock_properties.Visible = btn_show_additional_values.Checked
    End Sub

    Private Sub cbo_rock_type_SelectedIndexChanged(sender As Object, e As EventArgs)

        ' Rock presets matter only in custom entry; in other modes the constants stay read-only
        ' and the rock character is left unchanged.
        If Not Controller.IsCustomDataEntry Then Return

        dui_b_value_slope.IsInputReadOnly = Not cbo_rock_type.SelectedIndex = RockStrengthPresets.RockStrengthType.Custom

        dui_k_value_intercept.IsInputReadOnly = Not cbo_rock_type.SelectedIndex = RockStrengthPresets.RockStrengthType.Custom

        UpdateRockCharacter()

    End Sub

    Private Sub btn_Help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_ATTENUATION_PPV_2)
    End Sub

    Private Sub UpdateRockErrorLabel(sender As Object, e As EventArgs)
        ' The label is visible only while the controller reports the rock as invalid.
        lbl_error_rock.Visible = Not Controller.isRockValid()

        ' A valid rock returns early, so the message is fetched only when it will be shown.
        If Controller.isRockValid() Then Return

        lbl_error_rock.Text = Controller.getRockErrorMessage()
    End Sub

    Private Sub btn_copy_Click(sender As Object, e As EventArgs) Handles btn_copy.Click, btn_copy.CopyExcelClick
        ' Tab-separated text pastes into spreadsheet cells; the Excel copy item and the plain copy
        ' click share this handler.
        CopyToClipboard(Convert.ToChar(Keys.Tab))
    End Sub

    Private Sub btn_copy_csv_Click(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
        ' The CSV copy item uses a semicolon separator rather than a comma.
        CopyToClipboard(";"c)
    End Sub


    Private Sub btn_copy_csv_to_file_Click(sender As Object, e As EventArgs)

        With New SaveFileDialog

            .Title = My.Resources.UI_Strings.str_Select_Folder_to_Save_Results
            ' CheckFileExists is off so a new file name can be typed; the preset name is only a
            ' suggestion.
            .CheckPathExists = True
            .CheckFileExists = False
            .FileName = My.Resources.UI_Strings.str_Save_Here


            If .ShowDialog() <> DialogResult.OK Then Return 'check user confirmation

            ' Writes the same tab-separated text the clipboard copy produces, overwriting any
            ' existing file at the chosen path.
            IO.File.WriteAllText(.FileName, CopyDataToString(Convert.ToChar(Keys.Tab), Me.Controller.AttenuationModel).ToString())

        End With


    End Sub

    ''' <summary>
    ''' Returns the unit the column currently shows: its target unit normally, its base unit when
    ''' the column displays base units.
    ''' </summary>
    Private Function GetUnitSystem(column As CalteNor.StromaSuperGrid.Columns.ColumnDouble) As String

        'Check if base
        If Not column.DisplayBaseUnits Then
            Return column.UnitConverter.TargetUnit
        Else
            Return column.UnitConverter.BaseUnit
        End If

    End Function

    Public Sub CopyToClipboard(deliminator As Char)

        ' The model's data are formatted with the given separator; the text is then placed on the
        ' clipboard as one string.
        Dim data_string = CopyDataToString(deliminator, Controller.AttenuationModel)


        My.Computer.Clipboard.SetText(data_string.ToString)

    End Sub

#Region "Controller, construction and the values shown"

    ''' <summary>The name tag of the overlay line on the chart.</summary>
    Private Const AttenuationOverlayTag As String = "Overlay"
    ''' <summary>The files the attenuation data are read from (those Save writes).</summary>
    Private Shared ReadOnly AttenuationFileFilter As String = String.Format("CSV (*{0})|*{0}", ProjectConstants.DelimitedFileExtension)

    ''' <summary>The calculator this control shows; created on first use, with its change handlers.</summary>
    Public ReadOnly Property Controller As AttenuationController
        Get
            ' Lazy creation routes through Attach, so a controller created here gets the same two
            ' change handlers as one passed to the constructor.
            If _controller Is Nothing Then Attach(New AttenuationController)
            ' Cast back to the controller type; only AttenuationController instances are ever
            ' attached here.
            Return DirectCast(_controller, AttenuationController)
        End Get
    End Property

    Private Sub Attach(controller As AttenuationController)
        _controller = controller
        ' The general handler is registered first, so for each change it runs before this
        ' control's chart and label refresh.
        AddHandler controller.PropertyChanged, AddressOf HandleControllerPropertyChanged
        AddHandler controller.PropertyChanged, AddressOf AttenuationControl_ControllerPropertyChanged
    End Sub

    ''' <summary>The attenuation calculator; a saved one (a workbook opened) is shown on its own controller.</summary>
    Public Sub New(globalSettings As GlobalSettings, Optional controller As AttenuationController = Nothing)
        MyBase.New(globalSettings)
        ' Attaching before InitializeComponent means any later read of Controller finds the
        ' supplied controller instead of creating a fresh one.
        If controller IsNot Nothing Then Attach(controller)
        InitializeComponent()

        ' The explosive and rock combos are filled only when a repository is active; otherwise
        ' they stay empty and their selections are Nothing.
        If _global IsNot Nothing AndAlso _global.ActiveRepository IsNot Nothing Then
            cbo_explosive.Initialize(_global.ActiveRepository.Explosives.Items(), DisplayBaseUnits)
            cbo_rock.Initialize(_global.ActiveRepository.Rocks.Items(), DisplayBaseUnits)
        End If
        ' Handlers are added after InitializeComponent because the controls exist only from then
        ' on.
        AddHandler cbo_explosive.SelectedIndexChanged, AddressOf UpdateExplosive
        AddHandler cbo_rock.SelectedIndexChanged, AddressOf UpdateRock
        AddHandler cbo_rock.SelectedIndexChanged, AddressOf UpdateRockErrorLabel
        AddHandler cbo_rock_type.SelectedIndexChanged, AddressOf cbo_rock_type_SelectedIndexChanged
        AddHandler btn_options.FurtherOptionsClicked, AddressOf btn_options_options_button_clicked
        AddHandler btn_options.ShowTrailingZerosCheckedChanged, AddressOf btn_options_show_trailing_zeroes_checked_changed
        AddHandler btn_options.MetricChanged, AddressOf btn_options_metric_checked_changed
        AddHandler btn_options.MetricUnitsClick, AddressOf UpdateUnits
        AddHandler btn_options.ImperialUnitsClick, AddressOf UpdateUnits
        AddHandler btn_options.ProjectUnitsClick, AddressOf UpdateUnits
        AddHandler btn_options.ControlSpecificUnitsClick, AddressOf UpdateUnits
        AddHandler btn_show_additional_values.CheckedChanged, AddressOf ShowDetails
        AddHandler btn_open_rock.Click, AddressOf ShowRockDetail
        AddHandler DoubleLogChartControl1.MarkerExcluded, AddressOf Chart_MarkerExcluded
        ' Comments are pushed on every keystroke, while the numeric inputs below are pushed only
        ' when they are validated, that is when focus leaves a valid entry.
        AddHandler textbox_comments.TextChanged, Sub(s, e) Controller.Comments = textbox_comments.Text
        AddHandler dui_k_value_intercept.Validated, Sub(s, e) Controller.KValue = dui_k_value_intercept.BaseValue
        AddHandler dui_k_value_pressure.Validated, Sub(s, e) Controller.KValuePressure = dui_k_value_pressure.BaseValue
        AddHandler dui_b_value_slope.Validated, Sub(s, e) Controller.BValue = dui_b_value_slope.BaseValue
        AddHandler dui_overlay_k_value.Validated, Sub(s, e) Controller.KValueOverlay = dui_overlay_k_value.BaseValue
        AddHandler dui_overlay_k_value_pressure.Validated, Sub(s, e) Controller.KValueOverlayPressure = dui_overlay_k_value_pressure.BaseValue
        AddHandler dui_overlay_b_value.Validated, Sub(s, e) Controller.BValueOverlay = dui_overlay_b_value.BaseValue
        AddHandler RockStrengthValueSlider1.PropertyChanged, Sub(s, e) Controller.RockStrengthRangeSelectedValue = RockStrengthValueSlider1.SelectedValue

        ' The grid edits the controller's own row list, so added, pasted or deleted rows change
        ' the controller's data directly.
        AttenuationGrid1.RowBindingList = Controller.RowBindingList
        UpdateUnitsOfMeasure()
        ' Both intercepts start in PPV input mode; this runs after the controller is attached,
        ' because the setter reads the custom-entry flag.
        AllowEditPPV = True
        AllowEditOverlayPPV = True
        UpdateValues()
    End Sub

    ''' <summary>The intercept and slope the calculator holds (fitted or entered).</summary>
    Private ReadOnly Property kValue As Double
        Get
            Return Controller.KValue
        End Get
    End Property

    Private ReadOnly Property bValue As Double
        Get
            Return Controller.BValue
        End Get
    End Property

    Private _allowEditPPV As Boolean
    ''' <summary>True: the intercept is typed as a PPV; False: as a stress.</summary>
    Private Property AllowEditPPV As Boolean
        Get
            Return _allowEditPPV
        End Get
        Set(value As Boolean)
            _allowEditPPV = value
            ' Example: value True in custom entry makes the PPV intercept editable and the
            ' pressure read-only; with custom entry off both stay read-only whatever the value.
            dui_k_value_intercept.IsInputReadOnly = Not value OrElse Not Controller.IsCustomDataEntry
            dui_k_value_pressure.IsInputReadOnly = value OrElse Not Controller.IsCustomDataEntry
        End Set
    End Property

    Private _allowEditOverlayPPV As Boolean
    ''' <summary>True: the overlay's intercept is typed as a PPV; False: as a stress.</summary>
    Private Property AllowEditOverlayPPV As Boolean
        Get
            Return _allowEditOverlayPPV
        End Get
        Set(value As Boolean)
            _allowEditOverlayPPV = value
            ' Unlike the main intercept, the overlay inputs do not depend on custom entry; exactly
            ' one of them is editable at a time.
            dui_overlay_k_value.IsInputReadOnly = Not value
            dui_overlay_k_value_pressure.IsInputReadOnly = value
        End Set
    End Property

    ''' <summary>Shows the calculator's constants and the selected rock's properties in their inputs.</summary>
    Private Sub UpdateValues()
        dui_k_value_intercept.BaseValue = Controller.KValue
        dui_k_value_pressure.BaseValue = Controller.KValuePressure
        dui_b_value_slope.BaseValue = Controller.BValue
        dui_overlay_k_value.BaseValue = Controller.KValueOverlay
        dui_overlay_k_value_pressure.BaseValue = Controller.KValueOverlayPressure
        dui_overlay_b_value.BaseValue = Controller.BValueOverlay
        Dim rock = Controller.Rock
        ' With no rock selected each property is set to NaN; the same applies to the explosive
        ' density below.
        dui_rock_density.BaseValue = If(rock Is Nothing, Double.NaN, rock.Density)
        dui_pwave.BaseValue = If(rock Is Nothing, Double.NaN, rock.PWaveVelocity)
        dui_swave.BaseValue = If(rock Is Nothing, Double.NaN, rock.SWaveVelocity)
        dui_crack_velocity.BaseValue = If(rock Is Nothing, Double.NaN, rock.CrackVelocity)
        dui_static_tensile_strength.BaseValue = If(rock Is Nothing, Double.NaN, rock.StaticTensileStrength)
        dui_static_compressive_strength.BaseValue = If(rock Is Nothing, Double.NaN, rock.StaticCompressiveStrength)
        dui_dynamic_tensile_strength.BaseValue = If(rock Is Nothing, Double.NaN, rock.DynamicTensileStrength)
        dui_dynamic_compressive_strength.BaseValue = If(rock Is Nothing, Double.NaN, rock.DynamicCompressiveStrength)
        Dim explosive = Controller.SelectedExplosive
        dui_explosive_density.BaseValue = If(explosive Is Nothing, Double.NaN, explosive.LoadedDensity)
    End Sub

    ''' <summary>Sets every unit input to the control's units (base units when DisplayBaseUnits).</summary>
    Private Sub UpdateUnitsOfMeasure()
        ' Density, velocity and pressure inputs each get their converter and base-unit setting;
        ' the values are then rewritten so they show in the new units.
        ControlExtensions.Initialize({dui_rock_density, dui_explosive_density}, New DensityConverter(1), 1, 0, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_pwave, dui_swave, dui_crack_velocity}, New VelocityConverter(0), 0, 1, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_static_compressive_strength, dui_static_tensile_strength, dui_dynamic_compressive_strength, dui_dynamic_tensile_strength}, New PressureConverter(7), 7, 2, DisplayBaseUnits, 2)
        DoubleLogChartControl1.DisplayBaseUnits = DisplayBaseUnits
        UpdateValues()
    End Sub

    ''' <summary>The rock's name on the rock parameters heading.</summary>
    Private Sub UpdateRockName()
        ' With no rock the heading is emptied rather than keeping the previous rock's name.
        lbl_heading_rock_parameters.Text = If(Controller.Rock Is Nothing, String.Empty, Controller.Rock.Name)
    End Sub

    ''' <summary>In custom entry the rock-strength preset gives the slope; the inputs then show the result.</summary>
    Private Sub UpdateRockCharacter()
        ' The preset index is passed to the controller only in custom entry; other modes keep the
        ' controller's last index.
        If Controller.IsCustomDataEntry Then Controller.SelectedRockTypeIndex = cbo_rock_type.SelectedIndex
        ' The strength slider appears only for a preset rock type in custom entry; the Custom type
        ' relies on typed values instead.
        RockStrengthValueSlider1.Visible = Controller.IsCustomDataEntry AndAlso cbo_rock_type.SelectedIndex <> RockStrengthPresets.RockStrengthType.Custom
        UpdateValues()
    End Sub

    Private Sub UpdateRockErrorState()
        ' Reuses the combo's event handler with empty arguments so the label follows the
        ' controller's state after every change.
        UpdateRockErrorLabel(Me, EventArgs.Empty)
    End Sub

    ''' <summary>The number of measured points in the data heading.</summary>
    Private Sub UpdateItemCount()
        ' A missing row list counts as zero rows.
        Dim count = If(Controller.RowBindingList Is Nothing, 0, Controller.RowBindingList.Count)
        ' The label's Tag holds the base heading; e.g. Tag "Data" with 12 rows gives "Data (12)".
        lbl_current_pattern_sub_heading.Text = String.Format("{0} ({1})", lbl_current_pattern_sub_heading.Tag, count)
        UpdateValues()
    End Sub

#End Region

End Class
