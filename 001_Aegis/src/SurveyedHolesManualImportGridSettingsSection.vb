' Settings page that edits the manual survey grid options through two-way bindings and keeps its
' number formatting in step with the settings object. The constructor stores the settings in a
' WithEvents field so their PropertyChanged events reach the handler, then sets up the unit
' controls and the bindings. Edits in the controls write back to the settings at once, and the
' resulting change events then reformat the page's numbers or rebuild its unit controls. The unit
' combo writes Units through its selection handler rather than through a binding.
Option Strict On
Imports CalteNor

Public Class SurveyedHolesManualImportGridSettingsSection
    Private WithEvents _settings As SurveyedHolesManualImportGridSettings

    ''' <summary>The manual survey grid's page: units, digits, trailing zeros and the error thresholds.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As SurveyedHolesManualImportGridSettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' Must be assigned before Initialize_UI and Databind_Controls, since both read _settings;
        ' assigning the WithEvents field also attaches the PropertyChanged handler.
        _settings = settings
        Set_Tabs_Tag_For_Jump_To_Method()
        Initialize_UI()
        Databind_Controls()
    End Sub


    Private Sub _settings_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Handles _settings.PropertyChanged

        ' Property names are matched as literal strings, so renaming a settings property silently
        ' stops the matching refresh.
        Select Case e.PropertyName
            Case "ShowTrailingZeros"
                Call ShowTrailingZeros(Me, _settings.ShowTrailingZeros)
            Case "NumDecimalDigits"
                Call ChangeNumberOfDecimals(Me, _settings.NumDecimalDigits)


            Case "Units", "IsProjectMetric"
                ' A change in units or in the project's metric flag rebuilds the combo and
                ' re-initialises the threshold inputs with the current unit system and digit
                ' count.
                Call Initialize_UI()

        End Select
    End Sub

    Private Sub Set_Tabs_Tag_For_Jump_To_Method()

        ' Each tree node carries the tab it jumps to; the parent and general nodes both open the
        ' general tab.
        Me.node_parent.Tag = Me.tab_general
        Me.node_error_threshold.Tag = Me.tab_error_thresholds
        Me.node_general.Tag = Me.tab_general
    End Sub

    Private Sub Initialize_UI()

        Dim use_english As Boolean = (_settings.Units = AwesomeGridEnumerations.GridUnits.Project AndAlso _settings.IsProjectMetric) OrElse _settings.Units = AwesomeGridEnumerations.GridUnits.Metric

        ' Project is left out of the combo's choices, so the user can only pick one of the
        ' remaining units.
        Me.cbo_units.ExcludedEnums = (New [Enum]() {AwesomeGridEnumerations.GridUnits.Project}).ToList
        Me.cbo_units.Initialize(GetType(AwesomeGridEnumerations.GridUnits), _settings.Units, 0)

        Dim len_converter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Inch)
        ' The three distance thresholds share one millimetre/inch converter and the current digit
        ' count.
        ControlExtensions.Initialize(New Control() {Me.dui_collar_error_threshhold, Me.dui_length_error_threshhold, Me.dui_toe_error_threshhold}, len_converter, UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Inch, use_english, _settings.NumDecimalDigits)

        Dim tmrm As New UUBase.Common.Math.Units.AngleConventionConverter(UUBase.Common.Math.Units.AngleConvention.Unit.AngularDegree, UUBase.Common.Math.Units.AngleConvention.Unit.AngularDegree)
        ' Rotation uses a degree-to-degree converter, so it goes through the same initialise call
        ' but stays in degrees whichever unit system is chosen.
        ControlExtensions.Initialize(New Control() {Me.dui_rotation_error_threshhold}, tmrm, UUBase.Common.Math.Units.AngleConvention.Dimension.Rotation, UUBase.Common.Math.Units.AngleConvention.Dimension.Rotation, use_english, _settings.NumDecimalDigits)

    End Sub

    Private Sub Databind_Controls()
        ''Error Thresholds
        Call Me.dui_collar_error_threshhold.DataBindings.Clear()
        If Not Me._settings Is Nothing Then Me.dui_collar_error_threshhold.DataBindings.Add(New System.Windows.Forms.Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Me._settings.ErrorThresholdSettings, "CollarError", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Call Me.dui_toe_error_threshhold.DataBindings.Clear()
        If Not Me._settings Is Nothing Then Me.dui_toe_error_threshhold.DataBindings.Add(New System.Windows.Forms.Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Me._settings.ErrorThresholdSettings, "ToeError", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Call Me.dui_length_error_threshhold.DataBindings.Clear()
        If Not Me._settings Is Nothing Then Me.dui_length_error_threshhold.DataBindings.Add(New System.Windows.Forms.Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Me._settings.ErrorThresholdSettings, "LengthError", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Call Me.dui_rotation_error_threshhold.DataBindings.Clear()
        If Not Me._settings Is Nothing Then Me.dui_rotation_error_threshhold.DataBindings.Add(New System.Windows.Forms.Binding(CalteNor.DoubleUnitInput3.PI_BASE_VALUE, Me._settings.ErrorThresholdSettings, "RotationError", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Call Me.ii_sig_digits.DataBindings.Clear()
        ' Changing the digits writes NumDecimalDigits at once, which raises PropertyChanged and
        ' reformats the page through ChangeNumberOfDecimals.
        If Not Me._settings Is Nothing Then Me.ii_sig_digits.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me._settings, "NumDecimalDigits", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        Call Me.chk_show_trailing_zeros.DataBindings.Clear()
        If Not Me._settings Is Nothing Then Me.chk_show_trailing_zeros.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me._settings, "ShowTrailingZeros", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub Handle_unit_selection(ByVal sender As Object, ByVal e As EventArgs) Handles cbo_units.SelectedIndexChanged
        Dim unit As AwesomeGridEnumerations.GridUnits = CType(Me.cbo_units.SelectedEnumValue, AwesomeGridEnumerations.GridUnits)
        ' Writing Units raises PropertyChanged, which re-runs Initialize_UI.
        _settings.Units = unit
    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return Me.node_parent
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        ' Tabs and panels are listed in the same order, general first and error thresholds second.
        Return {Me.tab_general, Me.tab_error_thresholds}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {Me.panel_general, Me.panel_error_thresholds}
    End Function
End Class
