' Shows one rock record held by a rock database controller as a panel of text boxes and unit-aware
' numeric inputs, and exports that record as delimited text. When the selected rock, the global
' settings, the unit system or the metric flag changes, the control reconfigures converters and
' digit counts for the numeric inputs. It then clears and rebuilds every data binding against the
' controller's current rock. Changing the selected rock also resets and reattaches validation
' delegates on some inputs and raises a property-change notification. The export reads values from
' the rock but hands each numeric value its matching input control for formatting.
Imports CalteNor
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math
Imports UUBase.Common.UnitConverters
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core.UnitConverters
Imports UUBase.Common.Core
Imports calmeZo.Utilities.Strings
Imports UUBase.Common.Enumerations
Imports calmeZo.Utilities.Validation
Imports calmeZo.GlobalResources
Imports Aegis.My.Resources
Public Class SelectedRockView
    Inherits BaseGlobalDisplayUnitsControl
    Implements IProdiveUnitSelection


#Region "VARIABLES"

#Region "Database Controller"
    ''' <summary>
    ''' Created lazily by Controller, and all bindings and the export read the rock it holds, so
    ''' code in this class should go through Controller rather than this field to avoid a Nothing
    ''' reference.
    ''' </summary>
    Private _rock_db_controller As RockDatabaseController
#End Region ' Database Controller

    ''' <summary>
    ''' Property name passed to OnPropertyChanged only when SelectedRock really changes, for
    ''' listeners that filter notifications by name.
    ''' </summary>
    Public Const PI_SELECTED_ROCK As String = "SelectedRock"

    ''' <summary>
    ''' Backing field for DisplayUnitSelector; it starts False until the setter changes it.
    ''' </summary>
    Private _show_units As Boolean

    ''' <summary>
    ''' Property name raised when DisplayUnitSelector changes value.
    ''' </summary>
    Public Const PI_DISPLAY_UNIT_SELECTORS As String = "DisplayUnitSelectors"

#End Region ' VARIABLES


#Region "GLOBAL SUBSCRIPTIONS"
    ''' <summary>
    ''' Shadows the base property so that assigning settings also refreshes units and bindings; that
    ''' refresh is skipped while _global is still Nothing after the base setter has run.
    ''' </summary>
    Public Overloads Property GlobalSettings As GlobalSettings
        Get
            Return MyBase.GlobalSettings
        End Get
        Set(value As GlobalSettings)
            MyBase.GlobalSettings = value

            If _global IsNot Nothing Then
                SetDisplayUnits()
                SetGlobalSubscriptions()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every assignment, even of the value already held, reruns the unit setup and then rebuilds
    ''' all bindings, in the same order as the other two setters.
    ''' </summary>
    Public Overloads Property Units As UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType
        Get
            Return MyBase.Units
        End Get
        Set(value As UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType)
            MyBase.Units = value
            SetDisplayUnits()
            SetGlobalSubscriptions()
        End Set
    End Property

    ''' <summary>
    ''' The base stores the flag first, then the same two refresh steps run as for Units.
    ''' </summary>
    Public Overloads Property IsProjectMetric As Boolean
        Get
            Return MyBase.IsProjectMetric
        End Get
        Set(value As Boolean)
            MyBase.IsProjectMetric = value
            SetDisplayUnits()
            SetGlobalSubscriptions()
        End Set
    End Property

    ''' <summary>
    ''' Rebinds every field of the editor to Controller.Rock. Each control's bindings are cleared
    ''' first, because WinForms rejects a second binding to the same control property and an old
    ''' binding would keep pointing at the previous rock. When Rock is Nothing the controls are left
    ''' unbound rather than bound to a null source.
    ''' </summary>
    Private Sub SetGlobalSubscriptions()
        ' Strings 
        textbox_type.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            ' The text fields push edits to the rock as the property changes, on every keystroke,
            ' unlike the numeric inputs below.
            textbox_type.DataBindings.Add(New Binding("Text", Controller.Rock, NameOf(Rock.RockType), True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        textbox_comments.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            ' The comments box binds its Rtf property, so the rock's Comments holds rich-text
            ' markup rather than plain text.
            textbox_comments.DataBindings.Add(New Binding("Rtf", Controller.Rock, NameOf(Rock.Comments), True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        textbox_datasource.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            textbox_datasource.DataBindings.Add(New Binding("Text", Controller.Rock, NameOf(Rock.DataSource), True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        textbox_alias.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            textbox_alias.DataBindings.Add(New Binding("Text", Controller.Rock, NameOf(Rock.RockAlias), True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        textbox_name.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            textbox_name.DataBindings.Add(New Binding("Text", Controller.Rock, NameOf(Rock.Name), True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        ' Doubles 
        dui_density.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            ' Numeric inputs bind through their base-value property and write to the rock only
            ' when the control validates, so a partly typed number is not pushed into the rock.
            dui_density.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.Density), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_pwave.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_pwave.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.PWaveVelocity), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_swave.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_swave.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.SWaveVelocity), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_specific_density.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_specific_density.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.SpecificDensity), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_insitu_block_size.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_insitu_block_size.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.InSituBlockSize), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_block_size_variance.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_block_size_variance.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.BlockSizeVariance), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_scs.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_scs.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.StaticCompressiveStrength), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_sts.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_sts.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.StaticTensileStrength), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_rmr.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_rmr.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.RMR), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_rqd.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_rqd.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.RQD), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_jrc.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_jrc.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.JRC), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_youngs_modulus.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_youngs_modulus.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.YoungsModulus), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_bulk_modulus.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_bulk_modulus.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.BulkModulus), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_shear_modulus.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_shear_modulus.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.ShearModulus), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_dcs.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_dcs.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.DynamicCompressiveStrength), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_dts.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_dts.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.DynamicTensileStrength), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_iscs.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_iscs.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.InsituCompressiveStrength), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_ists.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_ists.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.InsituTensileStrength), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_facture_index.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_facture_index.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.FractureIndex), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_poisson_ratio.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_poisson_ratio.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.PoissonsRatio), True, DataSourceUpdateMode.OnValidation))
        End If

        dui_crack_velocity.DataBindings.Clear()
        If Not Controller.Rock Is Nothing Then
            dui_crack_velocity.DataBindings.Add(New Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Controller.Rock, NameOf(Rock.CrackVelocity), True, DataSourceUpdateMode.OnValidation))
        End If
    End Sub
#End Region ' GLOBAL SUBSCRIPTIONS


#Region "PROPERTIES"
    ''' <summary>
    ''' Creates the controller on first access and keeps it for the life of the control, so
    ''' Controller itself is never Nothing, though Controller.Rock can be.
    ''' </summary>
    Public ReadOnly Property Controller As RockDatabaseController
        Get
            If _rock_db_controller Is Nothing Then
                _rock_db_controller = New RockDatabaseController
            End If
            Return _rock_db_controller
        End Get
    End Property


    ''' <summary>
    ''' Hidden from the property grid and never serialized by the designer, so the rock can only be
    ''' assigned at run time.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedRock As Rock
        Get
            Return Controller.Rock
        End Get
        Set(value As Rock)

            ' The shared Equals handles Nothing on either side; assigning the rock already held
            ' does nothing, with no rebinding and no notification.
            If Not Equals(value, Controller.Rock) Then

                ' The rock must be stored before the next two calls, because both read
                ' Controller.Rock rather than value.
                Controller.Rock = value


                SetGlobalSubscriptions()
                ' Validators are reset after the controls are bound to the new rock, and the
                ' notification comes last, once the panel already reflects it.
                SetEndorsements()

                OnPropertyChanged(PI_SELECTED_ROCK)
            End If
        End Set
    End Property


    Public Property DisplayUnitSelector As Boolean Implements IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return _show_units
        End Get
        Set(ByVal value As Boolean)

            ' Only a real change toggles the selectors and raises the notification.
            If _show_units <> value Then

                _show_units = value

                ControlExtensions.ShowUnitSelectors(Me, _show_units)

                OnPropertyChanged(PI_DISPLAY_UNIT_SELECTORS)

            End If

        End Set
    End Property
#End Region ' PROPERTIES


#Region "METHODS"
    ''' <summary>
    ''' Resets validation on the seven inputs that can take validators. Each delegate is removed and
    ''' its highlight set back to Normal first, so switching to a Nothing or empty rock leaves no
    ''' stale error marks. Validators are attached again only for a rock that is present and not
    ''' empty. The other numeric inputs never receive a validator here.
    ''' </summary>
    Private Sub SetEndorsements()
        dui_density.Endorse = Nothing
        dui_pwave.Endorse = Nothing
        dui_swave.Endorse = Nothing
        dui_sts.Endorse = Nothing
        dui_rmr.Endorse = Nothing
        dui_rqd.Endorse = Nothing
        dui_jrc.Endorse = Nothing

        dui_density.DisplayState = IDisplayErrorHighlight.State.Normal
        dui_pwave.DisplayState = IDisplayErrorHighlight.State.Normal
        dui_swave.DisplayState = IDisplayErrorHighlight.State.Normal
        dui_sts.DisplayState = IDisplayErrorHighlight.State.Normal
        dui_rmr.DisplayState = IDisplayErrorHighlight.State.Normal
        dui_rqd.DisplayState = IDisplayErrorHighlight.State.Normal
        dui_jrc.DisplayState = IDisplayErrorHighlight.State.Normal

        ' AndAlso short-circuits, so isEmptyRock is read only when a rock exists.
        If Controller.Rock IsNot Nothing AndAlso Not Controller.Rock.isEmptyRock Then
            '### GENERAL ROCK PARAMETERS ###
            dui_density.Endorse = New IProvideEndorsement.EndorsementDelegate(AddressOf RockValidationObject.Density)

            dui_pwave.Endorse = New IProvideEndorsement.EndorsementDelegate(AddressOf RockValidationObject.PWave)

            dui_swave.Endorse = New IProvideEndorsement.EndorsementDelegate(AddressOf RockValidationObject.SWave)

            dui_sts.Endorse = New IProvideEndorsement.EndorsementDelegate(AddressOf RockValidationObject.STS_Valid)

            dui_rmr.Endorse = New IProvideEndorsement.EndorsementDelegate(AddressOf RockValidationObject.RMR_General)
            dui_rqd.Endorse = New IProvideEndorsement.EndorsementDelegate(AddressOf RockValidationObject.RQD_General)
            dui_jrc.Endorse = New IProvideEndorsement.EndorsementDelegate(AddressOf RockValidationObject.JRC_General)
        End If
    End Sub

    ''' <summary>
    ''' Each numeric input with physical units is set up with a converter between two units, that
    ''' pair of units, the base class's DisplayBaseUnits choice and a displayed digit count. Inputs
    ''' that share a unit family are initialized together as an array, so they take identical
    ''' settings. The Poisson ratio, block size variance, facture index, RMR, JRC and RQD inputs get
    ''' no converter here, only a digit count.
    ''' </summary>
    Private Sub SetDisplayUnits()
        ControlExtensions.Initialize(dui_density, New DensityConverter(Density.Unit.kgm3, Density.Unit.t_m3), Density.Unit.kgm3, Density.Unit.t_m3, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(dui_insitu_block_size, New LengthConverter(Length.Unit.m, Length.Unit.ft), Length.Unit.m, Length.Unit.ft, DisplayBaseUnits, 3)

        'Modulii
        ControlExtensions.Initialize(New Control() {dui_youngs_modulus, dui_bulk_modulus, dui_shear_modulus}, New PressureConverter(Pressure.Unit.GPa, Pressure.Unit.Mpsi), Pressure.Unit.GPa, Pressure.Unit.Mpsi, DisplayBaseUnits, 2)

        'Strengths 
        ControlExtensions.Initialize(New Control() {dui_iscs, dui_ists, dui_dcs, dui_dts, dui_scs, dui_sts}, New PressureConverter(Pressure.Unit.kPa, Pressure.Unit.psi), Pressure.Unit.kPa, Pressure.Unit.psi, DisplayBaseUnits, 2)

        ' Specific density is paired with the specific-volume units mLkg and sv, not with the
        ' density units used for dui_density.
        ControlExtensions.Initialize(dui_specific_density, New SpecificVolumeConverter(SpecificVolume.Unit.mLkg, SpecificVolume.Unit.sv), SpecificVolume.Unit.mLkg, SpecificVolume.Unit.sv, DisplayBaseUnits, 3)

        ControlExtensions.Initialize(New Control() {dui_pwave, dui_swave, dui_crack_velocity}, New VelocityConverter(Velocity.Unit.ms, Velocity.Unit.ft_s), Velocity.Unit.ms, Velocity.Unit.ft_s, DisplayBaseUnits, 2)

        '### FORMS ###
        dui_poisson_ratio.DisplayedDigits = 3

        dui_block_size_variance.DisplayedDigits = 1

        dui_facture_index.DisplayedDigits = 2

        dui_rmr.DisplayedDigits = 1
        dui_jrc.DisplayedDigits = 1
        dui_rqd.DisplayedDigits = 1
    End Sub

#End Region ' METHODS

    ''' <summary>
    ''' Builds a delimited table of the current rock: an optional timestamp line, a header row of
    ''' name, value and unit, then one row per field. With no rock selected it formats a newly
    ''' constructed Rock, so the layout stays the same and only the values differ. The caller
    ''' receives a new builder from each call.
    ''' </summary>
    Public Function CompileDataToDelimitedFormat(delimiter As Char, date_stamp As Boolean) As Text.StringBuilder

        Dim ret As New System.Text.StringBuilder

        Dim str_format As String

        Dim current_rock As Rock = Me.Controller.Rock
        If current_rock Is Nothing Then
            current_rock = New Rock()
        End If

        ' When date_stamp is False the header row becomes the first line.
        If date_stamp Then
            ret.AppendLine(Localizable.Common.str_Generated_by_Aegis.CreateTimestampString(True))
        End If

        ret.AppendLine(String.Join(delimiter, UI_Strings.str_Name1, UI_Strings.str_Value, UI_Strings.str_Unit))

        ' The format has only two slots, so the third argument "" passed with the text rows is
        ' ignored. For example, the delimiter ';' gives "{0};{1}", and a name row becomes the
        ' label, a semicolon, then the rock's name.
        str_format = "{0}" + delimiter + "{1}"

        ret.AppendFormat(str_format, UI_Strings.str_Rock_Name, current_rock.Name, "").AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Alias, current_rock.RockAlias, "").AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Type1, current_rock.RockType, "").AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Information_Source, current_rock.DataSource, "").AppendLine()

        '### VELOCITIES ###
        ret.AppendFormat(str_format, UI_Strings.str_Wave_Velocity, current_rock.PWaveVelocity.FormatDecimalWithUnitsHideZeros(dui_pwave, delimiter, True, True)).AppendLine()
        ' In each numeric row the whole result of the formatting extension fills the second slot.
        ' That call receives the delimiter and the matching input control, so any further column
        ' in the row comes from it and not from str_format.
        ret.AppendFormat(str_format, UI_Strings.str_Wave_Velocity1, current_rock.SWaveVelocity.FormatDecimalWithUnitsHideZeros(dui_swave, delimiter, True, True)).AppendLine()

        '### MODULI ###
        ret.AppendFormat(str_format, UI_Strings.str_Young_Modulus, current_rock.YoungsModulus.FormatDecimalWithUnitsHideZeros(dui_youngs_modulus, delimiter, True, True)).AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Bulk_Modulus, current_rock.BulkModulus.FormatDecimalWithUnitsHideZeros(dui_bulk_modulus, delimiter, True, True)).AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Shear_Modulus, current_rock.ShearModulus.FormatDecimalWithUnitsHideZeros(dui_shear_modulus, delimiter, True, True)).AppendLine()

        '### FORMS ###
        ret.AppendFormat(str_format, UI_Strings.str_Poisson_Ratio, current_rock.PoissonsRatio.FormatDecimalWithUnitsHideZeros(dui_poisson_ratio, delimiter, True, True)).AppendLine()

        ret.AppendFormat(str_format, UI_Strings.str_Fracture_Index, current_rock.FractureIndex.FormatDecimalWithUnitsHideZeros(dui_facture_index, delimiter, True, True)).AppendLine()

        ' Only the crack velocity row uses FormatDecimalWithUnits with a False last flag instead
        ' of the HideZeros variant used by every other numeric row.
        ret.AppendFormat(str_format, UI_Strings.str_Crack_Velocity, current_rock.CrackVelocity.FormatDecimalWithUnits(dui_crack_velocity, delimiter, True, False)).AppendLine()

        ret.AppendFormat(str_format, UI_Strings.str_Density, current_rock.Density.FormatDecimalWithUnitsHideZeros(dui_density, delimiter, True, True)).AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Specific_Density, current_rock.SpecificDensity.FormatDecimalWithUnitsHideZeros(dui_specific_density, delimiter, True, True)).AppendLine()

        '### GENERAL ROCK QUALITY ###

        ret.AppendFormat(str_format, UI_Strings.str_RMR, current_rock.RMR.FormatDecimalWithUnitsHideZeros(dui_rmr, delimiter, True, True)).AppendLine()
        ' RQD's label is taken from the resource String949.
        ret.AppendFormat(str_format, UI_Strings.String949, current_rock.RQD.FormatDecimalWithUnitsHideZeros(dui_rqd, delimiter, True, True)).AppendLine()

        ret.AppendFormat(str_format, UI_Strings.str_JRC, current_rock.JRC.FormatDecimalWithUnitsHideZeros(dui_jrc, delimiter, True, True)).AppendLine()


        ret.AppendFormat(str_format, UI_Strings.str_Static_Tensile_Strength, current_rock.StaticTensileStrength.FormatDecimalWithUnitsHideZeros(dui_sts, delimiter, True, True)).AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Dynamic_Tensile_Strength, current_rock.DynamicTensileStrength.FormatDecimalWithUnitsHideZeros(dui_dts, delimiter, True, True)).AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Insitu_Tensile_Strength1, current_rock.InsituTensileStrength.FormatDecimalWithUnitsHideZeros(dui_ists, delimiter, True, True)).AppendLine()

        ret.AppendFormat(str_format, UI_Strings.str_Static_Compressive_Strength, current_rock.StaticCompressiveStrength.FormatDecimalWithUnitsHideZeros(dui_scs, delimiter, True, True)).AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Dynamic_Compressive_Strength, current_rock.DynamicCompressiveStrength.FormatDecimalWithUnitsHideZeros(dui_dcs, delimiter, True, True)).AppendLine()
        ret.AppendFormat(str_format, UI_Strings.str_Insitu_Compressive_Strength1, current_rock.InsituCompressiveStrength.FormatDecimalWithUnitsHideZeros(dui_iscs, delimiter, True, True)).AppendLine()


        ' The comments come from the text box's Text property, not from the rock's Comments, which
        ' holds RTF through the Rtf binding, and are passed through CleanForClipboard before being
        ' written.
        ret.AppendFormat(str_format, UI_Strings.str_Comments, textbox_comments.Text.CleanForClipboard).AppendLine()

        Return ret

    End Function

End Class
