' Lets the user edit one GridDisplaySettings object in place for the X and Y axes, while a clone
' taken in the constructor lets a cancelled close put the original values back. On every close,
' FormClosing compares the live object with the clone and asks for confirmation only when they
' differ and OK was not pressed. The copy links move step, grid-line and label settings from one
' axis to the other on the live object. Step inputs refresh warning icons that flag a major step
' that is not a whole multiple of the step size. A shared factory ties the form's lifetime to a
' slot view item's monitoring of display-setting changes.
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports CalteNor
Partial Public Class OriginGridSettingsForm
    Inherits Aegis.ChildFormSuperClass

#Region "Private variables: "

	''' <summary>
	''' The caller's object, edited directly by the handlers below; it is Nothing only until the
	''' GridSettings property creates one.
	''' </summary>
	Private m_GridSettings As GridDisplaySettings
	''' <summary>
	''' Snapshot compared with the live settings on close, and loaded back into them when the user
	''' confirms a cancel.
	''' </summary>
	Private m_GridSettings_Release As GridDisplaySettings

	''' <summary>
	''' True only when global settings exist, have an active project, and that project's Metric flag
	''' is set.
	''' </summary>
	Private m_DisplayBaseUnits As Boolean

	''' <summary>
	''' Set by OK just before Close so FormClosing keeps the edits; it is never reset, so every
	''' later close also skips the prompt.
	''' </summary>
	Private m_DoCloseNoCancel As Boolean
#End Region

#Region "Constructor: "

	''' <summary>
	''' Edits the given grid settings in place; a copy is kept so that a cancel can put them back
	''' (OriginGridSettingsForm_FormClosing).
	''' </summary>
	Public Sub New(globalSettings As GlobalSettings, settings As GridDisplaySettings)
		MyBase.New(globalSettings)
		InitializeComponent()
		m_GridSettings = settings
		' Goes through the property, so a Nothing argument is replaced by a new
		' GridDisplaySettings before it is cloned and the snapshot always exists.
		m_GridSettings_Release = GridSettings.Clone()
		' AndAlso short-circuits, so a missing global settings object or active project gives
		' False instead of a null dereference.
		m_DisplayBaseUnits = globalSettings IsNot Nothing AndAlso globalSettings.ActiveProject IsNot Nothing AndAlso globalSettings.ActiveProject.Metric
		' These handlers are attached here while others use Handles clauses; giving any of these a
		' Handles clause as well would make it run twice per event.
		AddHandler FormClosing, AddressOf OriginGridSettingsForm_FormClosing
		AddHandler btn_OK.Click, AddressOf OK_Button_Click
		AddHandler btn_cancel.Click, AddressOf Cancel_Button_Click
		AddHandler sw_yAxis_automatic.ValueChanged, AddressOf sw_yAxis_automatic_ValueChanged
		AddHandler lbl_copyStepsFromX.MarkupLinkClick, AddressOf lbl_copyStepsFromX_MarkupLinkClick
		AddHandler lbl_Labels_copyFromX.MarkupLinkClick, AddressOf lbl_Labels_copyFromX_MarkupLinkClick
	End Sub

#End Region

#Region "Public properties: "

	''' <summary>
	''' Creates the settings on first access when none were supplied, so callers never receive
	''' Nothing.
	''' </summary>
	Public ReadOnly Property GridSettings() As GridDisplaySettings
		Get
			If m_GridSettings Is Nothing Then
				m_GridSettings = New GridDisplaySettings()
			End If
			Return m_GridSettings
		End Get
	End Property

	Public ReadOnly Property DisplayBaseUnits As Boolean
		Get
			Return m_DisplayBaseUnits
		End Get
	End Property

#End Region

#Region "Events handling: "

	Private Sub OriginGridSettingsForm_FormClosing(sender As Object, e As FormClosingEventArgs)
		' When nothing changed, the form closes silently, whichever button or title-bar action
		' started the close.
		If Not Object.Equals(m_GridSettings, m_GridSettings_Release) Then
			If m_DoCloseNoCancel Then
				Return
			End If
			' Yes reverts the caller's object in place through Load, so the edits are undone
			' without swapping references; No sets e.Cancel and the form stays open.
			If MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_cancel_the2, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
				GridSettings.Load(m_GridSettings_Release)
			Else
				e.Cancel = True
			End If
		End If

	End Sub

	''' <summary>
	''' The flag must be set before Close, because Close raises FormClosing, which reads the flag.
	''' </summary>
	Private Sub OK_Button_Click(sender As Object, e As EventArgs)
		m_DoCloseNoCancel = True
		Me.Close()
	End Sub

	''' <summary>
	''' The revert-or-stay decision is left to FormClosing, so Cancel behaves the same as closing
	''' from the title bar.
	''' </summary>
	Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)
		Me.Close()
	End Sub

	''' <summary>
	''' The manual step inputs and their labels are enabled only while automatic stepping is off.
	''' </summary>
	Private Sub sw_xAxis_automatic_ValueChanged(sender As Object, e As EventArgs) Handles sw_xAxis_automatic.ValueChanged
		undt_xAxisMajorStep.Enabled = Not sw_xAxis_automatic.Value
		undt_xAxisStepSize.Enabled = Not sw_xAxis_automatic.Value
		LabelX1.Enabled = Not sw_xAxis_automatic.Value
		LabelX2.Enabled = Not sw_xAxis_automatic.Value
	End Sub

	Private Sub sw_yAxis_automatic_ValueChanged(sender As Object, e As EventArgs)
		undt_yAxisMajorStep.Enabled = Not sw_yAxis_automatic.Value
		undt_yAxisStepSize.Enabled = Not sw_yAxis_automatic.Value
		LabelX19.Enabled = Not sw_yAxis_automatic.Value
		LabelX18.Enabled = Not sw_yAxis_automatic.Value
	End Sub

	''' <summary>
	''' One handler serves all four step inputs and recomputes the warnings for both axes, not just
	''' the axis that changed.
	''' </summary>
	Private Sub undt_xAxisMajorStep_ValueChanged(sender As Object, e As EventArgs) Handles undt_xAxisStepSize.ValueChanged, undt_xAxisMajorStep.ValueChanged, undt_yAxisMajorStep.ValueChanged, undt_yAxisStepSize.ValueChanged
		UpdateStepSizeWarning()
	End Sub

#End Region

#Region "Control events: "

	''' <summary>
	''' Writes Y's step settings into X's settings object; the X input controls themselves are not
	''' set here.
	''' </summary>
	Private Sub lbl_copyStepsFromY_MarkupLinkClick(sender As Object, e As EventArgs) Handles lbl_copyStepsFromY.MarkupLinkClick
		GridSettings.XAxisDisplaySettings.AutomaticStepSize = GridSettings.YAxisDisplaySettings.AutomaticStepSize
		GridSettings.XAxisDisplaySettings.MajorStep = GridSettings.YAxisDisplaySettings.MajorStep
		GridSettings.XAxisDisplaySettings.StepSize = GridSettings.YAxisDisplaySettings.StepSize
	End Sub

	Private Sub lbl_copyStepsFromX_MarkupLinkClick(sender As Object, e As EventArgs)
		GridSettings.YAxisDisplaySettings.AutomaticStepSize = GridSettings.XAxisDisplaySettings.AutomaticStepSize
		GridSettings.YAxisDisplaySettings.MajorStep = GridSettings.XAxisDisplaySettings.MajorStep
		GridSettings.YAxisDisplaySettings.StepSize = GridSettings.XAxisDisplaySettings.StepSize
	End Sub

	''' <summary>
	''' X's line styles are filled through Load into its existing style objects, so the two axes do
	''' not end up sharing one style instance.
	''' </summary>
	Private Sub lbl_GridLines_copyFromY_MarkupLinkClick(sender As Object, e As EventArgs) Handles lbl_GridLines_copyFromY.MarkupLinkClick
		GridSettings.XAxisDisplaySettings.AxisLineStyle.Load(GridSettings.YAxisDisplaySettings.AxisLineStyle)
		GridSettings.XAxisDisplaySettings.MajorLineStyle.Load(GridSettings.YAxisDisplaySettings.MajorLineStyle)
		GridSettings.XAxisDisplaySettings.MinorLineStyle.Load(GridSettings.YAxisDisplaySettings.MinorLineStyle)
		GridSettings.XAxisDisplaySettings.ShowAxis = GridSettings.YAxisDisplaySettings.ShowAxis
		GridSettings.XAxisDisplaySettings.ShowMajorGridLines = GridSettings.YAxisDisplaySettings.ShowMajorGridLines
		GridSettings.XAxisDisplaySettings.ShowMinorGridLines = GridSettings.YAxisDisplaySettings.ShowMinorGridLines
	End Sub


	Private Sub lbl_GridLines_copyFromX_MarkupLinkClick(sender As Object, e As EventArgs) Handles lbl_GridLines_copyFromX.MarkupLinkClick
		GridSettings.YAxisDisplaySettings.AxisLineStyle.Load(GridSettings.XAxisDisplaySettings.AxisLineStyle)
		GridSettings.YAxisDisplaySettings.MajorLineStyle.Load(GridSettings.XAxisDisplaySettings.MajorLineStyle)
		GridSettings.YAxisDisplaySettings.MinorLineStyle.Load(GridSettings.XAxisDisplaySettings.MinorLineStyle)
		GridSettings.YAxisDisplaySettings.ShowAxis = GridSettings.XAxisDisplaySettings.ShowAxis
		GridSettings.YAxisDisplaySettings.ShowMajorGridLines = GridSettings.XAxisDisplaySettings.ShowMajorGridLines
		GridSettings.YAxisDisplaySettings.ShowMinorGridLines = GridSettings.XAxisDisplaySettings.ShowMinorGridLines
	End Sub

	''' <summary>
	''' Copies Y's label visibility, prefix, suffix, text style and rounding into X; the text style
	''' is transferred with Load, like the line styles.
	''' </summary>
	Private Sub lbl_Labels_copyFromY_MarkupLinkClick(sender As Object, e As EventArgs) Handles lbl_Labels_copyFromY.MarkupLinkClick
		GridSettings.XAxisDisplaySettings.ShowGridLabels = GridSettings.YAxisDisplaySettings.ShowGridLabels
		GridSettings.XAxisDisplaySettings.LabelPrefix = GridSettings.YAxisDisplaySettings.LabelPrefix
		GridSettings.XAxisDisplaySettings.LabelSuffix = GridSettings.YAxisDisplaySettings.LabelSuffix
		GridSettings.XAxisDisplaySettings.LabelTextStyle.Load(GridSettings.YAxisDisplaySettings.LabelTextStyle)
		GridSettings.XAxisDisplaySettings.ApplyRounding = GridSettings.YAxisDisplaySettings.ApplyRounding
		GridSettings.XAxisDisplaySettings.LabelRounding = GridSettings.YAxisDisplaySettings.LabelRounding
	End Sub

	Private Sub lbl_Labels_copyFromX_MarkupLinkClick(sender As Object, e As EventArgs)
		GridSettings.YAxisDisplaySettings.ShowGridLabels = GridSettings.XAxisDisplaySettings.ShowGridLabels
		GridSettings.YAxisDisplaySettings.LabelPrefix = GridSettings.XAxisDisplaySettings.LabelPrefix
		GridSettings.YAxisDisplaySettings.LabelSuffix = GridSettings.XAxisDisplaySettings.LabelSuffix
		GridSettings.YAxisDisplaySettings.LabelTextStyle.Load(GridSettings.XAxisDisplaySettings.LabelTextStyle)
		GridSettings.YAxisDisplaySettings.ApplyRounding = GridSettings.XAxisDisplaySettings.ApplyRounding
		GridSettings.YAxisDisplaySettings.LabelRounding = GridSettings.XAxisDisplaySettings.LabelRounding
	End Sub

	''' <summary>
	''' Manual rounding can be edited only while automatic labelling is unchecked.
	''' </summary>
	Private Sub chb_labelAuto_x_CheckedChanged(sender As Object, e As EventArgs) Handles chb_labelAuto_x.CheckedChanged
		ud_LabelRounding_X.Enabled = Not chb_labelAuto_x.Checked
	End Sub

	Private Sub chb_labelAuto_y_CheckedChanged(sender As Object, e As EventArgs) Handles chb_labelAuto_y.CheckedChanged
		ud_LabelRounding_Y.Enabled = Not chb_labelAuto_y.Checked
	End Sub

#End Region

#Region "Methods: "

	''' <summary>
	''' Shows a warning icon for each axis in manual mode whose major step is not an integer
	''' multiple of its step size, within a tolerance of 0.00001.
	''' </summary>
	Private Sub UpdateStepSizeWarning()

		' Guards against handlers that fire while InitializeComponent runs, before the constructor
		' has assigned the settings.
		If (m_GridSettings Is Nothing) Then
			Return
		End If

		Dim errTxt As String
		' Example: MajorStep 10 and StepSize 2.5 give ratio 4, so the difference is 0 and the icon
		' is hidden; StepSize 3 gives 3.333 against 3, a difference of 0.333, so it is shown. Or
		' does not short-circuit, so the ratio is computed even in automatic mode.
		pb_warning_xAxis.Visible = (Not (sw_xAxis_automatic.Value Or ((Math.Abs(((m_GridSettings.XAxisDisplaySettings.MajorStep / m_GridSettings.XAxisDisplaySettings.StepSize) - Math.Round(m_GridSettings.XAxisDisplaySettings.MajorStep / m_GridSettings.XAxisDisplaySettings.StepSize)))) < 0.00001)))
		pb_warning_yAxis.Visible = (Not (sw_yAxis_automatic.Value Or ((Math.Abs(((m_GridSettings.yAxisDisplaySettings.MajorStep / m_GridSettings.yAxisDisplaySettings.StepSize) - Math.Round(m_GridSettings.yAxisDisplaySettings.MajorStep / m_GridSettings.yAxisDisplaySettings.StepSize)))) < 0.00001)))
		' The tooltip text uses the control values and the major-step control's unit, not the
		' settings object, and is refreshed whether or not the icon is visible.
		errTxt = String.Format(My.Resources.UI_Strings.str_Major_step_size_is_not_multiple_of_the, undt_xAxisMajorStep.Value, undt_xAxisStepSize.Value, undt_xAxisMajorStep.Unit)
		SuperTooltip1.SetSuperTooltip(pb_warning_xAxis, New SuperTooltipInfo("", "", errTxt, My.Resources.info_32x32, Nothing, CType(17, eTooltipColor)))
		errTxt = String.Format(My.Resources.UI_Strings.str_Major_step_size_is_not_multiple_of_the, undt_yAxisMajorStep.Value, undt_yAxisStepSize.Value, undt_yAxisMajorStep.Unit)
		SuperTooltip1.SetSuperTooltip(pb_warning_yAxis, New SuperTooltipInfo("", "", errTxt, My.Resources.info_32x32, Nothing, CType(17, eTooltipColor)))
	End Sub

	''' <summary>
	''' Starts the item's change monitoring before returning and stops it when the form closes, so
	''' callers need only show the form.
	''' </summary>
	Public Shared Function CreatePlanViewItemGridSettingsForm(ByVal gs As GlobalSettings, ByVal item As Aegis.SlotViewItem) As OriginGridSettingsForm
		Dim form = New OriginGridSettingsForm(gs, item.GridSettings)
		item.MonitorDisplaySettingsChanges()
		AddHandler form.FormClosed, Sub() item.StopMonitoringDisplaySettingsChanges()

		Return form
	End Function

#End Region

End Class
