' Binds a rock record held by a lazily created controller to the form's text boxes and unit
' inputs, and handles the form's toolbar, dialog and copy buttons. BindData ties names, type,
' comments, source and annotation to the rock with immediate updates, and ties the numeric inputs
' with updates on validation. SetUpForm must run SetUpUnits first, then binds the grid, sets
' precision and validators, and asks the controller to recalculate. Changing DisplayBaseUnits
' reruns SetUpUnits, so every unit input switches between its two units. The push buttons on the
' density and wave inputs open a break-statistics dialog that can replace the rock's dataset.
Imports System.ComponentModel
Imports Aegis.DBAdmin
Imports Aegis.DBAdmin.DB
Imports Aegis.DBAdmin.Ore.RockDatabaseController
Imports Aegis.DBAdmin.RockDatabaseOBJ
Imports Aegis.Project
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Stroma.Grid
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Units
Imports UUBase.Common.MVC
Imports UUBase.Extensions


Namespace DBAdmin.Ore
Partial Public Class OreForm4 : Inherits ChildFormSuperClass : Implements ITabbedDocument : Implements INotifyPropertyChanged : Implements UUBase.Common.Math.Units.IBaseOrTargetUnit


    ''' <summary>
    ''' Raises PropertyChanged with the given name. The DocumentTabName and DisplayBaseUnits setters
    ''' pass the names of the form properties that BindData binds.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Gates the tooltip walk at the end of SetUpForm. It defaults to False, so no tooltips are
    ''' copied unless it is set first.
    ''' </summary>
    Private _associateToolTips As Boolean

#Region "Sets Up Bindings"
    ''' <summary>
    ''' All the data from the form is bound to the controller's rock.
    ''' </summary>
    Private Sub BindData()

        ' Each control is cleared before its bindings are added, so BindData can run again after
        ' the rock changes. WinForms throws if a second binding targets a property that is already
        ' bound.
        DataBindings.Clear()
        ' Setup Standard name bindings
        DataBindings.Add(New Binding(P_Rock_NAME, Controller.Rock, NameOf(Rock.Name), True, DataSourceUpdateMode.OnPropertyChanged))
        ' This binding reads the active project on _global, not the rock, so it follows project
        ' renames rather than rock edits.
        DataBindings.Add(New Binding(P_UUBase_Project_Active_Project_Name, _global.ActiveProject, P_PROJECT_NAME, True, DataSourceUpdateMode.OnPropertyChanged))
        TypeTextBox.DataBindings.Clear()
        ' Text fields use OnPropertyChanged, so the rock takes each keystroke. The numeric inputs
        ' below use OnValidation and write only when the control validates, so half-typed numbers
        ' never reach the rock.
        TypeTextBox.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_NAME, Controller.Rock, P_Rock_Rock_Type, True, DataSourceUpdateMode.OnPropertyChanged))
        txt_comments.DataBindings.Clear()
        txt_comments.DataBindings.Add(New Binding(EnhancedRichTextbox.PI_RICH_TEXT, Controller.Rock, P_DocumentedObject_Comments, True, DataSourceUpdateMode.OnPropertyChanged))
        DataSourceTextBox.DataBindings.Clear()
        DataSourceTextBox.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_NAME, Controller.Rock, P_DocumentedObject_DataSource, True, DataSourceUpdateMode.OnPropertyChanged))
        AliasTextBox.DataBindings.Clear()
        AliasTextBox.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_NAME, Controller.Rock, P_AnnotatedObject_Annotation, True, DataSourceUpdateMode.OnPropertyChanged))

        dui_density.DataBindings.Clear()
        ' Density and the two wave velocities bind a whole dataset, not one value. The
        ' break-statistics dialog edits that same dataset.
        dui_density.DataBindings.Add(New Binding(P_DoubleUnitInputDataSet_DoubleUnitDataSet, Controller.Rock, P_Rock_DensityDataSet, True, DataSourceUpdateMode.OnValidation))

        dui_pwave.DataBindings.Clear()
        dui_pwave.DataBindings.Add(New Binding(P_DoubleUnitInputDataSet_DoubleUnitDataSet, Controller.Rock, P_Rock_PWaveVelocityDataSet, True, DataSourceUpdateMode.OnValidation))
        dui_swave.DataBindings.Clear()
        dui_swave.DataBindings.Add(New Binding(P_DoubleUnitInputDataSet_DoubleUnitDataSet, Controller.Rock, P_Rock_SWaveVelocityDataSet, True, DataSourceUpdateMode.OnValidation))
        dui_specific_density.DataBindings.Clear()
        dui_specific_density.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_SpecificVolume, True, DataSourceUpdateMode.OnValidation))
        ' A second binding on a different property of the same control. It links the
        ' specific-volume input to the density input's selected value instead of to the rock. It
        ' must follow the single Clear above, or it would remove the first binding.
        dui_specific_density.DataBindings.Add(New Binding(P_DoubleUnitInput_Value, dui_density, P_DoubleUnitDataSet_SelectedValue, True, DataSourceUpdateMode.OnValidation))
        dui_insitu_block_size.DataBindings.Clear()
        dui_insitu_block_size.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_InSituBlockSize, True, DataSourceUpdateMode.OnValidation))

        dui_block_size_variance.DataBindings.Clear()
        dui_block_size_variance.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_BlockSizeVariance, True, DataSourceUpdateMode.OnValidation))
        dui_scs.DataBindings.Clear()
        dui_scs.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_SampleCompressionStrength, True, DataSourceUpdateMode.OnValidation))
        dui_sts.DataBindings.Clear()
        dui_sts.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_SampleTensileStrength, True, DataSourceUpdateMode.OnValidation))
        dui_rmr.DataBindings.Clear()
        dui_rmr.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_RockMassRating, True, DataSourceUpdateMode.OnValidation))
        dui_rqd.DataBindings.Clear()
        dui_rqd.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_RQD, True, DataSourceUpdateMode.OnValidation))
        dui_jrc.DataBindings.Clear()
        dui_jrc.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_JRC, True, DataSourceUpdateMode.OnValidation))

        dui_youngs_modulus.DataBindings.Clear()
        dui_youngs_modulus.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_YoungsModulus, True, DataSourceUpdateMode.OnValidation))
        dui_bulk_modulus.DataBindings.Clear()
        dui_bulk_modulus.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_BulkModulus, True, DataSourceUpdateMode.OnValidation))
        dui_shear_modulus.DataBindings.Clear()
        dui_shear_modulus.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_ShearModulus, True, DataSourceUpdateMode.OnValidation))
        dui_dcs.DataBindings.Clear()
        dui_dcs.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_DirectCompressiveStrength, True, DataSourceUpdateMode.OnValidation))
        dui_dts.DataBindings.Clear()
        dui_dts.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_DirectTensileStrength, True, DataSourceUpdateMode.OnValidation))

        dui_ics.DataBindings.Clear()
        dui_ics.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_IndirectCompressiveStrength, True, DataSourceUpdateMode.OnValidation))
        dui_its.DataBindings.Clear()
        dui_its.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_IndirectTensileStrength, True, DataSourceUpdateMode.OnValidation))
        dui_facture_index.DataBindings.Clear()
        dui_facture_index.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_FractureIndex, True, DataSourceUpdateMode.OnValidation))
        dui_poisson_ratio.DataBindings.Clear()
        dui_poisson_ratio.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_Rock_PoissonRatio, True, DataSourceUpdateMode.OnValidation))
        dui_crack_velocity.DataBindings.Clear()
        dui_crack_velocity.DataBindings.Add(New Binding(P_UUBASE_BASEOBJECT_VALUE, Controller.Rock, P_UUBase_Rock_Crack_Velocity, True, DataSourceUpdateMode.OnValidation))

    End Sub

    ''' <summary>
    ''' Shows the break statistics of the rock's density
    ''' </summary>
    ''' <param name="sender">Ignored</param>
    ''' <param name="e">Ignored</param>

    Private Sub SetUpDensity(sender As Object, e As EventArgs) Handles dui_density.PushButtonClick
        ' Opens the dialog on the rock's density dataset, using the density input for units and
        ' decimals.
        ShowBreakStatistics(My.Resources.UI_Strings.str_Density, Controller.Rock.DensityDataSet, dui_density)
    End Sub
    ''' <summary>
    ''' Each Initialize call gives a group of inputs a shared converter, base unit, target unit, the
    ''' current DisplayBaseUnits flag and a digit count. For example, density converts between kg/m³
    ''' and t/m³ with 3 digits. This runs from SetUpForm and again whenever DisplayBaseUnits
    ''' changes.
    ''' </summary>
    Private Sub SetUpUnits()
        ' Initialize doubleUnitInputs
        ControlExtensions.Initialize({dui_density}, New DensityConverter(Density.unit.kg_m3, Density.unit.t_m3), Density.unit.kg_m3, Density.unit.t_m3, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_insitu_block_size}, New LengthConverter(Length.Unit.meter, Length.Unit.centimeter), Length.Unit.meter, Length.Unit.centimeter, DisplayBaseUnits, 3)
        ' The three moduli share GPa/Mpsi. The six strength inputs on the next line share MPa/psi,
        ' both groups at 2 digits.
        ControlExtensions.Initialize({dui_youngs_modulus, dui_bulk_modulus, dui_shear_modulus}, New PressureConverter(Pressure.unit.GPa, Pressure.unit.Mpsi), Pressure.unit.GPa, Pressure.unit.Mpsi, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({dui_ics, dui_its, dui_dcs, dui_dts, dui_scs, dui_sts}, New PressureConverter(Pressure.unit.MPa, Pressure.unit.psi), Pressure.unit.MPa, Pressure.unit.psi, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({dui_specific_density}, New SpecificVolumeConverter(1, 0), 1, 0, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_pwave, dui_swave, dui_crack_velocity}, New VelocityConverter(UUBase.Common.Math.Units.Velocity.Unit.m_s, UUBase.Common.Math.Units.Velocity.Unit.ft_s), UUBase.Common.Math.Units.Velocity.Unit.m_s, UUBase.Common.Math.Units.Velocity.Unit.ft_s, DisplayBaseUnits, 2)
    End Sub
#End Region

    ''' <summary>
    ''' Same dialog as density, but edits the P-wave velocity dataset.
    ''' </summary>
    Private Sub dui_pwave_PushButtonClick(sender As Object, e As EventArgs) Handles dui_pwave.PushButtonClick
        ShowBreakStatistics(My.Resources.UI_Strings.str_Wave_Velocity, Controller.Rock.PWaveVelocityDataSet, dui_pwave)
    End Sub

    ''' <summary>
    ''' Same dialog for the S-wave velocity dataset, with its own title string.
    ''' </summary>
    Private Sub dui_swave_PushButtonClick(sender As Object, e As EventArgs) Handles dui_swave.PushButtonClick
        ShowBreakStatistics(My.Resources.UI_Strings.str_Wave_Velocity1, Controller.Rock.SWaveVelocityDataSet, dui_swave)
    End Sub

#Region "Standard Control Method"
    ''' <summary>
    ''' Units are set first. The DisplayedDigits lines below cover only inputs that SetUpUnits does
    ''' not touch, so a later DisplayBaseUnits change leaves those digit counts alone.
    ''' </summary>
    Private Sub SetUpForm()
        SetUpUnits()
        ' Binds the rock object and the ore to the grid
        grid_name_and_id.BindRock(Controller.Rock)
        ' Fixed precision for the dimensionless inputs. The ratio gets 3 digits, the ratings and
        ' variance 1 and the fracture index 2.
        dui_poisson_ratio.DisplayedDigits = 3
        dui_block_size_variance.DisplayedDigits = 1
        dui_facture_index.DisplayedDigits = 2
        dui_rmr.DisplayedDigits = 1
        dui_jrc.DisplayedDigits = 1
        dui_rqd.DisplayedDigits = 1
        ' Attaches per-value checks from RockValidationObject to the JRC, RMR and RQD inputs.
        dui_jrc.Endorse = AddressOf RockValidationObject.JRC_Specific
        dui_rmr.Endorse = AddressOf RockValidationObject.RMR_Specific
        dui_rqd.Endorse = AddressOf RockValidationObject.RQD_Specific
        ' Updates the calculations
        Controller.UpdateCalculations()

        ' Runs after the calculations are refreshed and only when _associateToolTips is set.
        If _associateToolTips Then AssociateToolTips(Me)
    End Sub

    ''' <summary>
    ''' Shows each unit input's push-button help as its tooltip, in the container and the
    ''' containers within it.
    ''' </summary>
    Private Sub AssociateToolTips(parent As Control)
        ' Recurses into every child whatever its type, so inputs inside nested panels are reached.
        ' Recursion stops at controls with no children.
        For Each ctrl As Control In parent.Controls
            Dim input = TryCast(ctrl, DoubleUnitInput3)
            If input IsNot Nothing AndAlso Not String.IsNullOrEmpty(input.PushButtonTooltip) Then
                ' Header and footer are empty, so the tooltip shows only the push-button help text
                ' as its body.
                SuperTooltip1.SetSuperTooltip(input, New SuperTooltipInfo(String.Empty, String.Empty, input.PushButtonTooltip, Nothing, Nothing, eTooltipColor.Default))
            End If
            AssociateToolTips(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' Opens the help topic for the rocks window. There is no Handles clause, so it runs only if
    ''' wired elsewhere.
    ''' </summary>
    Private Sub OreForm4_Help(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AegisHelp.ShowHelpTopicByID(UUBase.Common.Core.TopicIds.HelpTopicIds.IDH_TOPIC_ROCKS_WINDOW)
    End Sub

    Private Sub btn_options_ShowUnitSelectorsCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_options.ShowUnitSelectorsCheckedChanged

        ' Applies the checked state to every control under the form, not just the unit inputs in
        ' one panel.
        ShowUnitSelectors(Me, btn_options.ShowUnitSelectorsChecked)

    End Sub
    Private Sub btn_increase_digits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_increase_digits.Click
        ' The controller keeps the digit count. The form then pushes that count to all its
        ' controls, so both buttons stay in step with one shared value.
        Controller.IncreaseDecimalDigits()
        ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_decrease_digits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_decrease_digits.Click
        ' Mirror of the increase handler, using the same controller count.
        Controller.DecreaseDecimalDigits()
        ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub
    Private Sub btn_options_ShowTrailingZerosCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ' Handles the showTrailingZeros in the options button

        ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)


    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Setting DialogResult before Close lets a caller that used ShowDialog read OK afterward.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same as OK but reports Cancel. There is no Handles clause, so it must be wired
        ' elsewhere.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub OreForm4_FormClosing(sender As Object, e As EventArgs)

        Close()
    End Sub
    ''' <summary>
    ''' Callers pass rock properties ByRef. Visual Basic copies the final value back into the
    ''' property after the call if it has a setter, so an empty dataset created for Nothing is
    ''' written back even when the dialog is cancelled.
    ''' </summary>
    Private Sub ShowBreakStatistics(name As String, ByRef coreDataset As AnnotatedDataSet, ui As IDisplayDecimalsWithUnits)
        If coreDataset Is Nothing Then coreDataset = New AnnotatedDataSet

        ' Values are limited to zero through positive infinity. The grid's dataset is read before
        ' Using disposes the dialog, and it replaces the reference only on OK.
        Using form = New BreakStatisticsCalculator(_global, name, coreDataset, ui, 0, Double.PositiveInfinity)
            form.ShowDialog(Me)
            If form.DialogResult = DialogResult.OK Then coreDataset = form.AnnotatedDataSetFromGrid()
        End Using
    End Sub
    Private Sub btn_copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copy.Click
        ' Tab-separated text pastes into spreadsheet columns, and the Excel
        ' handler below produces the same output.
        CompileDataToDelimitedFormat(ControlChars.Tab, False).CopyDataToClipboard()
    End Sub

    Private Sub btn_copy_CopyCSVClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copy.CopyCSVClick
        ' Semicolon-separated output for the CSV option. The plain copy and Excel handlers both
        ' use tabs with the same second argument.
        CompileDataToDelimitedFormat(";"c, False).CopyDataToClipboard()
    End Sub
    Private Sub btn_copy_CopyExcelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_copy.CopyExcelClick
        CompileDataToDelimitedFormat(ControlChars.Tab, False).CopyDataToClipboard()
    End Sub


#End Region

    ''' <summary>
    ''' Created on first access and kept for the form's lifetime, so BindData, SetUpForm and the
    ''' handlers all share one controller and its rock.
    ''' </summary>
    Public ReadOnly Property Controller As RockDatabaseController
        Get
            If _rockController Is Nothing Then _rockController = New RockDatabaseController()
            Return _rockController
        End Get
    End Property
    Private _rockController As RockDatabaseController

    Public ReadOnly Property Rock As Rock
        Get
            ' Always reads through Controller, so it reflects whichever rock the controller
            ' currently holds.
            Return Controller.Rock
        End Get
    End Property





    Public Property DocumentTabName As String Implements ITabbedDocument.DocumentTabName
        Get
            Return _documentTabName
        End Get
        Set(value As String)
            ' String.Compare treats Nothing as less than any string, so the first non-null name
            ' counts as a change, while Nothing to Nothing or "A" to "A" does nothing. The window
            ' title is set from the rock's name, not from the new tab name.
            If String.Compare(_documentTabName, value) <> 0 Then
                _documentTabName = value
                Text = Controller.Rock.Name
                OnPropertyChanged(P_Rock_NAME)
            End If
        End Set
    End Property
    Private _documentTabName As String

    Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            ' Returning early on an unchanged value avoids rebuilding every converter and raising
            ' a needless change.
            If _displayBaseUnits = value Then Exit Property

            _displayBaseUnits = value
            ' Rebuilds every unit group with the new flag. For example, True versus False decides
            ' whether density shows kg/m³ or t/m³.
            SetUpUnits()
            OnPropertyChanged(P_UUBase_Project_Active_Project_Name)
        End Set
    End Property
    Private _displayBaseUnits As Boolean
    Public ReadOnly Property AllowMultipleInstances As Boolean Implements ITabbedDocument.AllowMultipleInstances
        Get
            ' Only one instance of this document may be open at a time.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Plain storage for the item the tabbed host shows. The form does not read it.
    ''' </summary>
    Public Property DisplayItem As Object Implements ITabbedDocument.DisplayItem

    Public Property GridControl As Stroma.Grid.GridControl Implements ITabbedDocument.GridControl
End Class
End Namespace
