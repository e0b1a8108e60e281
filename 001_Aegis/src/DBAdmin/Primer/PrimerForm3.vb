' Edits one primer as a tabbed document or dialog, with identification and general panels that can
' be locked for read-only viewing. The constructor binds text boxes, counters, the colour picker
' and the unit-aware numeric inputs to the primer, so edits flow straight into the object.
' DisplayBaseUnits sets which of two units each numeric input shows, re-running the converter
' setup whenever it changes. Toolbar handlers adjust decimals, trailing zeros and unit selectors
' across the form. Copy actions export the primer as delimited label/value lines, and a separate
' button passes the primer to the database helper.
Imports CalteNor
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core
Imports Aegis.Base
Imports UUBase.Common.Math.Units
Imports System.Text

Namespace DBAdmin.Primer

    Partial Public Class PrimerForm3
        Implements UUBase.Common.Math.Units.IBaseOrTargetUnit
        Implements ITabbedDocument
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Decimal count shared by the increase and decrease buttons; those handlers keep it
        ''' between 0 and 15, starting from the default 0.
        ''' </summary>
        Private _NumberOfDecimals As Integer
        Private Numberboxes As List(Of CalteNor.DoubleUnitInput3)
        ''' <summary>
        ''' Backing field for Primer, also read directly by the colour handler and the
        ''' add-to-database button.
        ''' </summary>
        Private _Primer As UUBase.Common.Core.Primer
        Public Const PI_PRIMER As String = "Primer"
        Private _DocumentTabName As String
        ''' <summary>
        ''' Used as the binding property name in the constructor, so it must keep matching the
        ''' DocumentTabName property.
        ''' </summary>
        Public Const PI_DOCUMENTTABNAME As String = "DocumentTabName"
        ''' <summary>
        ''' Set from the active project's Metric flag during construction, before the converters are
        ''' first applied.
        ''' </summary>
        Private _DisplayBaseUnits As Boolean
        Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"


        Public Sub New()


            InitializeComponent()

        End Sub

        ''' <summary>
        ''' Shows the primer for editing, or read-only; the button that adds it to the database is
        ''' shown on request.
        ''' </summary>
        Public Sub New(ByVal globalSettings As GlobalSettings, ByVal item As UUBase.Common.Core.Primer, ByVal isReadOnly As Boolean)
            Me.New(globalSettings, item, isReadOnly, False)
        End Sub

        ''' <summary>
        ''' Me.New() runs InitializeComponent first so every control exists before any binding is
        ''' attached; the global settings must be stored before ActiveProject is read further down.
        ''' </summary>
        Public Sub New(ByVal globalSettings As GlobalSettings, ByVal item As UUBase.Common.Core.Primer, ByVal isReadOnly As Boolean, ByVal showAddToDatabase As Boolean)
            Me.New()
            _global = globalSettings
            Primer = item
            DisplayItem = item
            ' The grid gets a one-row list wrapping the primer, so name edits made in the grid
            ' pass through PrimerNameAndId and are upper-cased.
            grid_name_and_id.PrimaryGrid.DataSource = New BindingList(Of PrimerNameAndId)({New PrimerNameAndId(item)})
            ' Binds this form's DocumentTabName to the primer's Name, so renaming the primer also
            ' renames the tab and window title through the DocumentTabName setter.
            DataBindings.Add(PI_DOCUMENTTABNAME, item, NameOf(item.Name), True, DataSourceUpdateMode.OnPropertyChanged)
            ManufacturerNameTextBox.DataBindings.Add("Text", item, NameOf(item.ManufacturerName), True, DataSourceUpdateMode.OnPropertyChanged)
            MiningMethodTextBox.DataBindings.Add("Text", item, NameOf(item.MiningMethod), True, DataSourceUpdateMode.OnPropertyChanged)
            DataSourceTextBox.DataBindings.Add("Text", item, NameOf(item.Datasource), True, DataSourceUpdateMode.OnPropertyChanged)
            FumeClassTextbox.DataBindings.Add("Text", item, NameOf(item.FumeClass), True, DataSourceUpdateMode.OnPropertyChanged)
            txt_comments1.DataBindings.Add(EnhancedRichTextbox.PI_RICH_TEXT, item, NameOf(item.Comments), True, DataSourceUpdateMode.OnPropertyChanged)
            CapwellsInput.DataBindings.Add("Value", item, NameOf(item.Capwells), True, DataSourceUpdateMode.OnPropertyChanged)
            PrimacordTunnelsInput.DataBindings.Add("Value", item, NameOf(item.PrimacordTunnels), True, DataSourceUpdateMode.OnPropertyChanged)
            ' Pairs each numeric input with the primer property it edits; all pairs bind the
            ' control's base value, so the primer always stores base-unit numbers whatever unit is
            ' displayed.
            For Each pair In {Tuple.Create(LengthDoubleInput, NameOf(item.Length)), Tuple.Create(DiameterDoubleInput, NameOf(item.Diameter)),
                               Tuple.Create(DensityDoubleInput, NameOf(item.Density)), Tuple.Create(WeightDoubleInput, NameOf(item.UnitWeight)),
                               Tuple.Create(DetonationVelocityDoubleInput, NameOf(item.DetonationVelocity)), Tuple.Create(DetonationPressureDoubleInput, NameOf(item.DetonationPressure)),
                               Tuple.Create(DetonatorSensitivityDoubleInput, NameOf(item.DetonatorSensitivity)), Tuple.Create(PrimacordSensitivityDoubleInput, NameOf(item.PrimacordSensitivity))}
                ' OnValidation means these values reach the primer only when the control
                ' validates, whereas the text boxes above update on every change.
                pair.Item1.DataBindings.Add(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, item, pair.Item2, True, DataSourceUpdateMode.OnValidation)
            Next
            ' Colour is not data-bound; it is copied in once here and written back by the
            ' SelectedColorChanged handler.
            PrimerColorPicker.SelectedColor = item.Color
            ' Assigning the field rather than the property bypasses the setter's unchanged check,
            ' so the explicit call on the next line is what applies the converters the first time.
            _DisplayBaseUnits = _global.ActiveProject.Metric
            PrimerPropertiesForm_DisplayBaseUnits()
            btn_add_primer.Visible = showAddToDatabase
            ' Read-only mode disables both editing panels rather than individual controls.
            panel_identification.Enabled = Not isReadOnly
            panel_general.Enabled = Not isReadOnly
        End Sub


        ''' <summary>
        ''' Grid row adapter over a primer: it exposes the name for editing and a formatted ID for
        ''' display, without copying any data.
        ''' </summary>
        Public Class PrimerNameAndId

            Private _Primer As UUBase.Common.Core.Primer

            Public Sub New(primer As UUBase.Common.Core.Primer)
                _Primer = primer
            End Sub

            Public Property Name As String
                Get
                    Return _Primer.Name
                End Get
                Set(value As String)
                    ' Names entered through the grid are stored upper-case using the invariant
                    ' culture, e.g. "pmx-2" becomes "PMX-2".
                    _Primer.Name = value.ToUpperInvariant
                End Set
            End Property
            Public ReadOnly Property ID As String
                Get
                    ' The ID text comes from a resource format string filled with the primer's
                    ' PrimerID.
                    Return String.Format(My.Resources.UI_Strings.str_ID2, _Primer.PrimerID)
                End Get
            End Property
        End Class

        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


        ''' <summary>
        ''' Each call pairs two units of one quantity and passes DisplayBaseUnits so the listed
        ''' controls show one of them; controls sharing a quantity share one call, e.g. diameter and
        ''' length both use m and mm. Weight appears twice with different pairs: g/gr for the two
        ''' sensitivities and kg/lb for unit weight.
        ''' </summary>
        Private Sub PrimerPropertiesForm_DisplayBaseUnits()
            ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {DensityDoubleInput},
                                         New UUBase.Common.Math.Units.DensityConverter(UUBase.Common.Math.Units.Density.unit.kg_m3,
                                                                                       UUBase.Common.Math.Units.Density.unit.g_cm3),
                                         1, 0, DisplayBaseUnits, 3)
            ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {DiameterDoubleInput, LengthDoubleInput},
                                         New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.m,
                                                                                      UUBase.Common.Math.Units.Length.Unit.mm),
                                         0, 2, DisplayBaseUnits, 3)
            ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {DetonationPressureDoubleInput},
                                         New UUBase.Common.Math.Units.PressureConverter(UUBase.Common.Math.Units.Pressure.unit.psi,
                                                                                        UUBase.Common.Math.Units.Pressure.unit.MPa),
                                         5, 2, DisplayBaseUnits, 1)
            ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {DetonatorSensitivityDoubleInput, PrimacordSensitivityDoubleInput},
                                         New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.g,
                                                                                      UUBase.Common.Math.Units.Weight.unit.gr),
                                         2, 3, DisplayBaseUnits, 2)
            ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {DetonationVelocityDoubleInput},
                                         New UUBase.Common.Math.Units.VelocityConverter(UUBase.Common.Math.Units.Velocity.Unit.m_s,
                                                                                        UUBase.Common.Math.Units.Velocity.Unit.MPH),
                                         0, 1, DisplayBaseUnits, 1)
            ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {WeightDoubleInput},
                                         New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.kg,
                                                                                      UUBase.Common.Math.Units.Weight.unit.lb),
                                         0, 1, DisplayBaseUnits, 3)
        End Sub

        ''' <summary>
        ''' The setter ignores reassignment of the same reference, so no PropertyChanged is raised
        ''' then. The bindings made in the constructor refer to the constructor's item, not to this
        ''' property.
        ''' </summary>
        Public Property Primer As UUBase.Common.Core.Primer
            Get
                Return _Primer
            End Get
            Set(PrimerPropertiesFormvalue As UUBase.Common.Core.Primer)
                If _Primer Is PrimerPropertiesFormvalue Then Exit Property

                _Primer = PrimerPropertiesFormvalue
                OnPropertyChanged(NameOf(PrimerForm3.Primer))


            End Set
        End Property

        Public Property DocumentTabName As String Implements ITabbedDocument.DocumentTabName
            Get
                Return _DocumentTabName
            End Get
            Set(value As String)
                ' String.Compare treats two Nothing values as equal and is case-sensitive, so a
                ' change of letter case still updates the title.
                If String.Compare(_DocumentTabName, value) = 0 Then Exit Property

                _DocumentTabName = value

                ' Keeps the window text in step with the tab name.
                Me.Text = _DocumentTabName
                OnPropertyChanged(NameOf(ITabbedDocument.DocumentTabName))
            End Set
        End Property

        Public Property DisplayBaseUnits As Boolean Implements UUBase.Common.Math.Units.IBaseOrTargetUnit.DisplayBaseUnits
            Get
                Return _DisplayBaseUnits
            End Get
            Set(value As Boolean)
                ' Converters are only re-applied when the flag actually flips, avoiding a
                ' redundant re-initialisation of every numeric input.
                If _DisplayBaseUnits = value Then Exit Property

                _DisplayBaseUnits = value


                PrimerPropertiesForm_DisplayBaseUnits()


                OnPropertyChanged(NameOf(UUBase.Common.Math.Units.IBaseOrTargetUnit.DisplayBaseUnits))
            End Set
        End Property

        Public ReadOnly Property AllowMultipleInstances As Boolean Implements ITabbedDocument.AllowMultipleInstances
            Get
                Return False
            End Get
        End Property

        Public Property DisplayItem As Object Implements ITabbedDocument.DisplayItem

        Public Property GridControl As Stroma.Grid.GridControl Implements ITabbedDocument.GridControl

        Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
            DialogResult = DialogResult.OK
            Close()
        End Sub

        Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

        Private Sub PrimerColorPicker_SelectedColorChanged(sender As Object, e As EventArgs) Handles PrimerColorPicker.SelectedColorChanged
            ' Guards against the colour event firing while no primer has been assigned yet, such
            ' as during InitializeComponent.
            If _Primer IsNot Nothing Then _Primer.Color = PrimerColorPicker.SelectedColor
        End Sub

        Private Sub btn_auto_show_unit_selectors_ShowUnitSelectorsCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowUnitSelectorsCheckedChanged
            ShowUnitSelectors(Me, btn_options.ShowUnitSelectorsChecked)
        End Sub

        Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
            ' Caps at 15 decimals; at 15 a further click keeps 15 but still re-applies the setting
            ' to the form.
            If _NumberOfDecimals < 15 Then
                _NumberOfDecimals += 1
            End If
            ChangeNumberOfDecimals(Me, _NumberOfDecimals)

        End Sub
        Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
            ' Floors at 0; the setting is re-applied even when the count did not change.
            If _NumberOfDecimals > 0 Then
                _NumberOfDecimals -= 1
            End If
            ChangeNumberOfDecimals(Me, _NumberOfDecimals)

        End Sub
        Private Sub btn_show_trailing_zeroes_ShowTrailingZeroesCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
            ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
        End Sub


        ''' <summary>
        ''' Plain copy and copy-for-Excel both use a tab delimiter; vbTab.ToCharArray.First yields
        ''' the single tab character.
        ''' </summary>
        Private Sub btn_copy_Click(sender As Object, e As EventArgs) Handles btn_copy.Click, btn_copy.CopyExcelClick
            My.Computer.Clipboard.SetText(CopyDataToString(vbTab.ToCharArray.First))
        End Sub


        Private Sub btn_copy_CopyCSVClick(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
            ' The CSV variant uses a semicolon rather than a comma as the delimiter.
            My.Computer.Clipboard.SetText(CopyDataToString(";"c))
        End Sub
        ''' <summary>
        ''' Builds one line per field in the form "label, delimiter, value", e.g. with ";" the first
        ''' line is the name label, ";" and the primer name. Numeric values are formatted through
        ''' their input controls, so the export follows the units and decimals currently displayed,
        ''' and the delimiter is passed along to the formatter. Requires Primer to be set.
        ''' </summary>
        Public Function CopyDataToString(deliminator As Char) As String
            Dim myInfo As New StringBuilder

            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Name1, Me.Primer.Name}))

            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Supplier, Me.Primer.ManufacturerName}))

            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Mining_Method, Me.Primer.MiningMethod}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Information_Source, Me.Primer.Datasource}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Fume_Class, Me.Primer.FumeClass}))

            ' Color.Name gives the known colour name, or a hex ARGB string for colours without a
            ' name.
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Primer_Colour, Me.Primer.Color.Name}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Length, DoubleFormattingExtensions.FormatDecimalWithUnits(Me.Primer.Length, LengthDoubleInput, deliminator, True, False)}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Diameter1, DoubleFormattingExtensions.FormatDecimalWithUnits(Me.Primer.Diameter, DiameterDoubleInput, deliminator, True, False)}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Density, DoubleFormattingExtensions.FormatDecimalWithUnits(Me.Primer.Density, DensityDoubleInput, deliminator, True, False)}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Weight, DoubleFormattingExtensions.FormatDecimalWithUnits(Me.Primer.UnitWeight, WeightDoubleInput, deliminator, True, False)}))

            ' Tunnel and capwell counts are plain integers with no unit formatting.
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Primacord_Tunnels, Me.Primer.PrimacordTunnels.ToString}))

            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Number_of_Capwells, Me.Primer.Capwells.ToString}))

            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Primacord_Sensitivity, DoubleFormattingExtensions.FormatDecimalWithUnits(Me.Primer.PrimacordSensitivity, PrimacordSensitivityDoubleInput, deliminator, True, False)}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Detonator_Sensitivity, DoubleFormattingExtensions.FormatDecimalWithUnits(Me.Primer.DetonatorSensitivity, DetonatorSensitivityDoubleInput, deliminator, True, False)}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Detonation_Velocity, DoubleFormattingExtensions.FormatDecimalWithUnits(Me.Primer.DetonationVelocity, DetonationVelocityDoubleInput, deliminator, True, False)}))
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Detonation_Pressure, DoubleFormattingExtensions.FormatDecimalWithUnits(Me.Primer.DetonationPressure, DetonationPressureDoubleInput, deliminator, True, False)}))

            ' Comments are exported as stored, after all the measured values.
            myInfo.AppendLine(String.Join(deliminator, {My.Resources.UI_Strings.str_Comments, Me.Primer.Comments}))
            Return myInfo.ToString
        End Function
        ''' <summary>
        ''' Hands the active repository's primer collection, the global settings, this form and the
        ''' current primer to the shared database helper, which does the actual adding.
        ''' </summary>
        Private Sub btn_save_to_db_Click(sender As Object, e As EventArgs) Handles btn_add_primer.Click
            DatabaseDialogHelpers(Of UUBase.Common.Core.Primer).AddItemToDatabase(_global.ActiveRepository.Primers,
                                                                                  _global,
                                                                                  Me,
                                                                                  _Primer)
        End Sub

    End Class
End Namespace
