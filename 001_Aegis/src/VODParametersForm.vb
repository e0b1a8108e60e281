Option Strict On

Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.DataVisualization
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core
Imports UUBase.Common.String

''' <summary>
''' This form will allow the user to enter information about the velocity of detonation that will appear in the
''' algorithm.  It also summarizes the assumptions, range of velocity curve, and charge diameter.  This form also
''' allows the user to build a velocity of detonation plot.
''' </summary>
''' <remarks></remarks>
Public Class VODParametersForm
    Implements IBaseOrTargetUnit
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Setting Up Variables with Default Values"
    'Use these to convert from the database's units (US) to the display units of length and velocity values.
    Private LengthConverter As New LengthConverter
    Private VelocityConverter As New VelocityConverter

    'An I in the corner of the chart will specify if the user is 'over-driving' the model.
    Private ReadOnly warning_vod_image, warning_charge_diameters_image As Image

    'Default Header for the Velocity of Detonation Grid.
    Private VODHeader As SuperGrid.ColumnGroupHeader

    'The following variable determines whether the user is manipulating the VOD parameters or the Critical/Ideal charge diameters.
    Private _Controller As VODCurveDefinitionController
#End Region

#Region "INotifyPropertyChanged and Properties"
    ''' <summary>
    ''' This event let's us know that a property has been changed.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Must match the Controller property name, since listeners compare PropertyChanged names
    ''' against it.
    ''' </summary>
    Public Const PI_CONTROLLER As String = "Controller"

    ''' <summary>
    ''' Raises the PropertyChanged event.
    ''' </summary>
    ''' <param name="propertyName">The name of the property that was changed.</param>
    ''' <remarks>Good coding practice suggests including error-checking in this function, but we want something to happen
    ''' when 'Nothing' is used since that is the way a user lets us know that all properties have been updated.</remarks>
    Protected Overloads Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The controller that holds the VOD curve definition shown on this form.
    ''' </summary>
    Public Property Controller() As VODCurveDefinitionController
        Get
            Return _Controller
        End Get
        Set(ByVal value As VODCurveDefinitionController)
            ' Reassigning the same controller returns here, so its handlers are not attached twice
            ' and no PropertyChanged is raised.
            If value Is _Controller Then
                Exit Property
            End If

            ' Detach from the previous controller first, so its events no longer redraw this form.
            ' The event and handler names are crossed (VODCurveParametersUpdated goes to
            ' Controller_VODParametersUpdated, VODParametersUpdated to
            ' Controller_VODCurveValuesUpdated), so each RemoveHandler must name the same handler
            ' its AddHandler used.
            If _Controller IsNot Nothing Then
                RemoveHandler _Controller.VODCurveParametersUpdated, AddressOf Controller_VODParametersUpdated
                RemoveHandler _Controller.VODDiameterValuesUpdated, AddressOf Controller_VODDiameterValuesUpdated
                RemoveHandler _Controller.VODParametersUpdated, AddressOf Controller_VODCurveValuesUpdated
                RemoveHandler _Controller.ChargeDiametersUpdated, AddressOf Controller_ChargeDiametersUpdated
                RemoveHandler _Controller.BestFitUpdated, AddressOf Controller_BestFitUpdated
            End If

            _Controller = value

            If _Controller IsNot Nothing Then
                AddHandler _Controller.VODCurveParametersUpdated, AddressOf Controller_VODParametersUpdated
                AddHandler _Controller.VODDiameterValuesUpdated, AddressOf Controller_VODDiameterValuesUpdated
                AddHandler _Controller.VODParametersUpdated, AddressOf Controller_VODCurveValuesUpdated
                AddHandler _Controller.ChargeDiametersUpdated, AddressOf Controller_ChargeDiametersUpdated
                AddHandler _Controller.BestFitUpdated, AddressOf Controller_BestFitUpdated
            End If

            ' This runs even when value is Nothing, and it reads Controller members, so the setter
            ' expects a non-Nothing controller.
            UpdateExplosiveWarnings()
            OnPropertyChanged(PI_CONTROLLER)
        End Set
    End Property

    'Private variable for property.
    Private _DisplayBaseUnits As Boolean

    ''' <summary>
    ''' Must match the DisplayBaseUnits property name, since listeners compare PropertyChanged names
    ''' against it.
    ''' </summary>
    Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"

    ''' <summary>
    ''' This function allows the VOD parameters screen to be updated when the value of the BaseUnitProperty is changed.
    ''' </summary>
    Public Property DisplayBaseUnits() As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _DisplayBaseUnits
        End Get
        Set(ByVal AllUnitsInBaseUnit As Boolean)
            ' PropertyChanged is raised only on a real change, so setting the same value twice
            ' does nothing.
            If _DisplayBaseUnits <> AllUnitsInBaseUnit Then
                _DisplayBaseUnits = AllUnitsInBaseUnit

                'Put the correct value of velocity of detonation in the Grid's column header.
                UpdateVODColumnHeader(VODHeader)

                OnPropertyChanged(PI_DISPLAYBASEUNITS)
            End If
        End Set
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Edits the VOD curve and the charge diameters of an explosive (the caller passes a copy and
    ''' takes Controller.VODParameters / Controller.ChargeDiameters back on OK).
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, explosive As Explosive)
        MyBase.New(globalSettings)
        InitializeComponent()
        warning_vod_image = My.Resources.Resources.warning_16x16
        warning_charge_diameters_image = My.Resources.Resources.error_red_16x16
        Dim bestFit As New VODBestFitManager()
        Controller = New VODCurveDefinitionController(bestFit, explosive, New System.ComponentModel.BindingList(Of ExplosiveChargeDiameter)(If(explosive.ChargeDiameters, New List(Of ExplosiveChargeDiameter)).ToList()))
        bestFit.UpdateBestFit(explosive)
        InitializeFormValues()
        InitializeChargeDiametersGrid()
        InitializeParametersGrid()
        UpdateVODParametersForm()
        UpdateVODForm()
    End Sub
#End Region

#Region "Updating Form Values"
    ''' <summary>
    ''' This procedure updates the form with new values for plots, datasets, etc.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateVODForm()
        ' All chart inputs are set before UpdatePlots, so the plots are built from one consistent
        ' state.
        VodChart1.DisplayBaseUnits = DisplayBaseUnits
        VodChart1.Explosive = _Controller.Explosive
        VodChart1.BestFitManager = _Controller.BestFitManager
        VodChart1.UpdatePlots()
    End Sub

    ''' <summary>
    ''' This procedure updates the VODParameters' labels and comboboxes.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateVODParametersForm()
        ' The list is filled and the current parameters selected before the handler is attached,
        ' so this initial selection does not push values back into the controller.
        combobox_vodparameters.Initialize(VODParameters.GetFittingDefaults.ToArray)
        combobox_vodparameters.SelectVODItemOrSetCustom(Controller.VODParameters)
        ' Removing before adding keeps exactly one subscription however often this runs.
        ' RemoveHandler on a handler that is not attached does nothing.
        RemoveHandler combobox_vodparameters.SelectedIndexChanged, AddressOf combobox_vodparameters_SelectedIndexChanged
        AddHandler combobox_vodparameters.SelectedIndexChanged, AddressOf combobox_vodparameters_SelectedIndexChanged
    End Sub
#End Region

#Region "Update Datagrids"
    ''' <summary>
    ''' This private procedure initializes the critical and ideal charge diameter and velocity inputs.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeFormValues()
        ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {Me.dui_critical_diameter, Me.dui_ideal_diameter}, New LengthConverter(0), 0, 2, DisplayBaseUnits, 0)
        ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {Me.dui_critical_velocity, Me.dui_ideal_velocity}, New VelocityConverter(0), 0, 1, DisplayBaseUnits, 0)

        'Bind the unit inputs to the VOD parameters.
        With Controller
            ' Clearing first is required. Adding a second binding for the same control property
            ' throws an ArgumentException.
            dui_critical_diameter.DataBindings.Clear()
            ' With OnValidation, the parameter is written only when the input validates (typically
            ' on losing focus), not on every keystroke.
            dui_critical_diameter.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, .VODParameters, NameOf(VODParameters.CriticalDiameter), True, DataSourceUpdateMode.OnValidation))

            dui_ideal_diameter.DataBindings.Clear()
            dui_ideal_diameter.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, .VODParameters, NameOf(VODParameters.IdealDiameter), True, DataSourceUpdateMode.OnValidation))

            dui_critical_velocity.DataBindings.Clear()
            dui_critical_velocity.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, .VODParameters, NameOf(VODParameters.CriticalVelocity), True, DataSourceUpdateMode.OnValidation))

            dui_ideal_velocity.DataBindings.Clear()
            dui_ideal_velocity.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, .VODParameters, NameOf(VODParameters.IdealVelocity), True, DataSourceUpdateMode.OnValidation))
        End With
    End Sub

    ''' <summary>
    ''' This procedure initializes the critical and ideal charge diameters grid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeChargeDiametersGrid()
        ' Each call adds another subscription, so this should run once per grid or the dialog
        ' below opens once per subscription.
        AddHandler PackagedProductGrid.CalculateButtonPressed, AddressOf ChargeDiametersGrid_CalculateButtonPressed
        PackagedProductGrid.UpdateGrid(Controller.ChargeDiameters)
    End Sub

    Private Sub InitializeParametersGrid()
        ParametersGrid.VODParameters = Controller.VODParameters
        ' There is no Clear before Add, so this must run once; a second binding on the same
        ' property throws. OnPropertyChanged pushes each change at once.
        ParametersGrid.DataBindings.Add(New Binding(NameOf(VODParametersGrid.BestFitParameters), Controller.BestFitManager, VODBestFitManager.PI_BEST_FIT_PARAMETERS, True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub
#End Region

#Region "Handle Updates from Controller"
    ''' <summary>
    ''' New charge diameters can move the plotted range, so the start and end are updated before the
    ''' database plot is redrawn.
    ''' </summary>
    Private Sub Controller_ChargeDiametersUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        VodChart1.UpdatePlotStartAndEnd()
        VodChart1.UpdateDatabasePlot()
        UpdateChargeDiameterWarnings()
    End Sub

    Private Sub Controller_BestFitUpdated(ByVal sender As Object, ByVal e As EventArgs)
        VodChart1.UpdateBestFitPlot()
        ParametersGrid.UpdateBestFitValues()
    End Sub

#End Region

#Region "Buttons, Parameters, and Grid Events"
    ''' <summary>
    ''' Handles click events for the Ideal/Critical charge diameter datagrid's build curve button.
    ''' </summary>
    ''' <param name="sender">The oject that send the event.</param>
    ''' <param name="e">The arguments containing information needed for this event.</param>
    ''' <remarks></remarks>
    Private Sub ChargeDiametersGrid_CalculateButtonPressed(ByVal sender As Object, ByVal e As ChargeDiametersGrid.ColumnButtonPressedEventArgs)
        Dim state As ExplosiveChargeDiameter
        ' The row behind the pressed button must be bound to an ExplosiveChargeDiameter; CType
        ' throws InvalidCastException for any other item type.
        state = CType(e.ButtonCell.GridRow.DataItem, ExplosiveChargeDiameter)

        'Generate Break Statistics Number.
        Dim NewGrid As BreakStatisticsCalculator
        Dim UnitsOfInterest As Integer

        ' The dialog shows velocities in the same unit system as this form.
        If DisplayBaseUnits Then
            UnitsOfInterest = VelocityConverter.BaseIndex
        Else
            UnitsOfInterest = VelocityConverter.TargetIndex
        End If

        NewGrid = New BreakStatisticsCalculator(_global, My.Resources.UI_Strings.str_Charge_Diameter, state.DetonationVelocityDataSet, VelocityConverter, UnitsOfInterest, 0, Double.PositiveInfinity)

        Try
            'Pass it the DetonationVelocityDataSet(): see if anything changes, 
            NewGrid.ShowDialog(Me)

            ' The data set is replaced only on OK; Cancel or closing the dialog leaves the row's
            ' data unchanged.
            If NewGrid.DialogResult = System.Windows.Forms.DialogResult.OK Then
                state.DetonationVelocityDataSet = NewGrid.AnnotatedDataSetFromGrid()
            End If
        Finally
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            If (NewGrid IsNot Nothing) Then
                CType(NewGrid, System.IDisposable).Dispose()
            End If
        End Try
    End Sub

    Private Sub btn_add_row_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_add_row.Click
        PackagedProductGrid.InsertEmptyRowBelow()
    End Sub

    Private Sub btn_delete_row_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_delete_row.Click
        PackagedProductGrid.RemoveSelectedRows()
    End Sub

    Private Sub btn_clear_selected_cells_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_clear_selected_cells.Click
        ClearSelectedCells()
    End Sub

    Private Sub btn_copy_selected_cells_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_copy_selected_cells.Click
        CalteNor.DotNetBarExtensions.CopyCellsToClipboard(PackagedProductGrid.PrimaryGrid, ControlChars.Tab)
    End Sub

    Private Sub btn_cut_selected_cells_Click(ByVal sender As Object, ByVal e As EventArgs)
        CalteNor.DotNetBarExtensions.CopyCellsToClipboard(PackagedProductGrid.PrimaryGrid, ControlChars.Tab)
        PackagedProductGrid.DeleteSelectedItems()
    End Sub

    Private Sub btn_paste_into_table_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_paste_into_table.Click
        PackagedProductGrid.PasteItemsIntoSelectedCells(True, False, False)
    End Sub

    Private Sub ClearSelectedCells()
        ' Only non-read-only double cells are reset, and they are set to zero rather than emptied.
        ' Other selected cells stay as they are.
        For Each curCell As SuperGrid.GridCell In PackagedProductGrid.PrimaryGrid.SelectedCells
            If TypeOf curCell.GridColumn Is CalteNor.StromaSuperGrid.Columns.ColumnDouble Then
                If Not curCell.ReadOnly Then
                    curCell.Value = 0
                End If
            End If
        Next
    End Sub

    Private Sub btn_copy_values_up_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_copy_values_up.Click
        ' The new critical and ideal values reach this form through the controller's update
        ' events, not through a direct refresh.
        Controller.Explosive.SetCriticalAndIdealDiameterFromChargeDiameters()
    End Sub

    'Update the VOD legend title to show  Viod selected.
    Private Sub UpdateVODColumnHeader(ByVal vodHeader As SuperGrid.ColumnGroupHeader)
        ' The header may not be set yet; in that case the unit change only takes effect on the
        ' next call.
        If vodHeader IsNot Nothing Then
            vodHeader.HeaderText = String.Format(My.Resources.UI_Strings.str_Velocity_of_Detonation1, If(DisplayBaseUnits, VelocityConverter.BaseUnit, VelocityConverter.TargetUnit))
        End If
    End Sub

    'Handle user clicking on Help button.
    Private Sub VODParametersForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HelpButtonClicked
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_CUSTOM_DETONATION_VELOCITY_CURVE)
    End Sub


#Region "Best Fit Regions and Events"
    ''' <summary>
    ''' Button to build curve to a best fit.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ApplyBestFitButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ApplyBestFitButton.Click
        Controller.ApplyBestFit()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        ' The checks run in order. Invalid critical/ideal values block closing outright, while
        ' invalid charge diameters can be removed with OK or kept with Cancel, which leaves the
        ' dialog open.
        If Not Controller.VerifyCriticalAndIdealValues Then
            MessageBox.Show(My.Resources.UI_Strings.str_Ideal_and_critical_diameter_and, My.Resources.UI_Strings.str_Invalid_Critical_or_Ideal_Values, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If (Controller.ContainsInvalidChargeDiameters) Then

                Dim strMessage As String = My.Resources.UI_Strings.str_Cannot_include_charge_diameters_with
                Dim strCaption As String = My.Resources.UI_Strings.str_Invalid_Charge_Diameters_Found
                Dim eBehavior As MessageBoxButtons = MessageBoxButtons.OKCancel
                Dim eImage As MessageBoxIcon = MessageBoxIcon.Error

                Dim dlgRes As DialogResult = MessageBox.Show(strMessage, strCaption, eBehavior, eImage)

                ' Cancel returns before DialogResult is set, so the form stays open and nothing is
                ' removed.
                If dlgRes = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    'Remove invalid charge diameters and update the grid.
                    Controller.CleanUpChargeDiameters()
                End If
            End If

            'Return the VODParameters to the Explosive page in the Worksheet form.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' This function updates the current VOD parameters when the user selects a value from the dropdown menu or 
    ''' indicates that they are inputing a custom number.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub combobox_vodparameters_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Dim VOD As VODParameters = combobox_vodparameters.SelectedVODParameters

        ' When the selection yields no parameters, the controller is left unchanged.
        If Not VOD Is Nothing Then
            Controller.SecretlyUpdateCurveValues(VOD.Clone)
        End If

    End Sub
#End Region
#End Region

#Region "Updating values when the user modifies information on this form"


    ''' <summary>
    ''' This function is called when the controller updates the VOD parameters.
    ''' </summary>
    ''' <param name="sender">The object that sent this request.  This is not used in this function.</param>
    ''' <param name="e">The arguments being sent to this event.  This is not used in this function.</param>
    ''' <remarks></remarks>
    Private Sub Controller_VODParametersUpdated(ByVal sender As Object, ByVal e As EventArgs)
        ' Any change reported by the controller moves the combobox to its custom entry holding the
        ' current parameters, even when the values match a preset.
        combobox_vodparameters.SetCustomItem(Controller.VODParameters)
        combobox_vodparameters.SelectCustomItem()
    End Sub

    ''' <summary>
    ''' Use this sub routine to update the curve when the VOD parameters have changed.  This pushes the
    ''' change in units down to the VOD Parameters Grid
    ''' </summary>
    ''' <param name="sender">Sender to the VODcurveDefinitionCntroller.  This is not used in this routine.</param>
    ''' <param name="e">EventArgs object sent to Controller.VODParametersUpdated.  This is not used in this funciton.</param>
    Private Sub Controller_VODCurveValuesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        'Update the values in the VODParametersGrid.
        ParametersGrid.UpdateVODParametersValues()

        'Update the values on the chart.
        VodChart1.UpdateVODPlot()
    End Sub

    ''' <summary>
    ''' Critical and ideal diameters set the plot's range and the ideal velocity line, so both are
    ''' redrawn before the warnings are refreshed.
    ''' </summary>
    Private Sub Controller_VODDiameterValuesUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        VodChart1.UpdatePlotStartAndEnd()
        VodChart1.UpdateIdealVelocityPlot()
        UpdateVODWarnings()
    End Sub
#End Region

#Region "Updating Errors and Warnings"
#Region "Ideal and Critical Diameter and VOD Errors and Warnings"
    ''' <summary>
    ''' Update the warning and error labels here.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateVODWarnings()
        UpdateLabel(lbl_warning_vod, Controller.CriticalAndIdealErrorMessage)

        'Update whether we can set the critical/ideal charge diameters from the charge diameters.
        UpdateApplyBestFitButtonEnable()
    End Sub

#End Region

#Region "Critical and Ideal Charge Diameters and VOD Errors and Warnings"
    ''' <summary>
    ''' Update the warning and error labels here.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateChargeDiameterWarnings()
        UpdateLabel(lbl_warning_charge_diameters, Controller.ChargeDiametersErrorMessage)

        'Update whether we can set the critical/ideal charge diameters from the charge diameters.
        UpdateApplyBestFitButtonEnable()
    End Sub
    
#End Region



#Region "Explosive Errors and Warnings"
    Private Sub UpdateExplosiveWarnings()
        UpdateLabel(lbl_error, Controller.ExplosiveErrorMessage)

        'Update whether we can set the critical/ideal charge diameters from the charge diameters.
        UpdateApplyBestFitButtonEnable()
    End Sub
#End Region

#Region "Update Functions for Errors and Warnings"
    Private Sub UpdateLabel(ByRef lbl As LabelX, ByVal msg As Message)
        'Hide the label when there is no message.
        lbl.Visible = Not (msg.TypeOfMessage = Message.MessageType.[Nothing])
        lbl.Text = msg.MessageString

        ' Error messages use warning_charge_diameters_image; every other message type uses
        ' warning_vod_image.
        lbl.Image = If(msg.TypeOfMessage = Message.MessageType.ErrorMessage, warning_charge_diameters_image, warning_vod_image)

        ' This changes the label's z-order, which also sets the order in which docked siblings are
        ' laid out.
        lbl.SendToBack()
    End Sub

    Private Sub UpdateApplyBestFitButtonEnable()
        ' All three conditions must hold. Each warning updater calls this, so a change in any of
        ' them refreshes the button.
        Me.ApplyBestFitButton.Enabled = Controller.AtLeastOneValidDiameter AndAlso Controller.ExplosiveValid AndAlso Controller.CriticalDiameterValid
    End Sub
#End Region

#End Region

#Region "Grid Columns and Context Menus"
    ''' <summary>
    ''' A grid column whose cells hold a button that reports the pressed cell.
    ''' </summary>
    Private Class ButtonColumn
        Inherits SuperGrid.GridColumn

        Public Event ColumnButtonPressed(ByVal sender As Object, ByVal e As ColumnButtonPressedEventArgs)

        Private Sub EditControl_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            OnColumnButtonPressed()
        End Sub

        Private Sub OnColumnButtonPressed()
            ' The event reports the cell that the edit control is currently attached to, not the
            ' column.
            RaiseEvent ColumnButtonPressed(Me, New ColumnButtonPressedEventArgs(MyBase.EditControl.EditorCell))
        End Sub

        Partial Public Class ColumnButtonPressedEventArgs
            Inherits System.EventArgs

            Private _ButtonCell As SuperGrid.GridCell

            Public Sub New(buttonCell As SuperGrid.GridCell)
                _ButtonCell = buttonCell
            End Sub

            Public Property ButtonCell() As SuperGrid.GridCell
                Get
                    Return _ButtonCell
                End Get
                Set(ByVal value As SuperGrid.GridCell)
                    _ButtonCell = value
                End Set
            End Property
        End Class
    End Class

    ''' <summary>
    ''' A flat button edit control with a transparent background and no text.
    ''' </summary>
    Private Class TransparentButtonEditControl
        Inherits SuperGrid.GridButtonXEditControl

        Public Overrides Sub InitializeContext(ByVal cell As SuperGrid.GridCell, ByVal cellStyle As SuperGrid.Style.CellVisualStyle)
            MyBase.InitializeContext(cell, cellStyle)
            ' These are set after the base call so they override whatever the base applied for the
            ' cell.
            Me.Text = ""
            MyBase.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
            MyBase.ColorScheme.CustomizeBackground = Color.Transparent
        End Sub
    End Class

    ''' <summary>
    ''' A cell context menu that also offers insert and delete commands.
    ''' </summary>
    Public Class InsertDeleteCellContextMenu
        Inherits CalteNor.BasicCellContextMenu

        Private btn_insert As ButtonItem
        Private btn_delete As ButtonItem

        Public Event InsertPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event DeletePressed(ByVal sender As Object, ByVal e As System.EventArgs)

        Private Sub btn_insert_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The button's own sender and args are forwarded, so subscribers receive the
            ' ButtonItem rather than the menu as sender.
            RaiseEvent InsertPressed(sender, e)
        End Sub

        Private Sub btn_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            RaiseEvent DeletePressed(sender, e)
        End Sub
    End Class
#End Region

End Class
