Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.Instrumentation
Public Class EditControlGauge
	Inherits GridGaugeEditControl
	''' <summary>
	''' CreateSections reads both fields. NormalRange is the width of the green band in scale units,
	''' and WarningRatio is the share of that width each warning band gets, so both must be set
	''' before sections are built.
	''' </summary>
	Private NormalRange, WarningRatio As Double
	''' <summary>
	''' These fields hold the five bands CreateSections builds. CreateGauge adds them to the scale
	''' in low-to-high order.
	''' </summary>
	Private LowSection, LowWarningSection, NormalSection, HighWarningSection, HighSection As GaugeSection

	''' <summary>
	''' Builds the gauge's single linear scale, its bands and its marker pointer, then attaches the
	''' scale to this control, so the gauge shows nothing until this has run.
	''' </summary>
	Private Sub CreateGauge()
		Dim scale As GaugeLinearScale
		Dim pointer As GaugePointer

		Frame.Style = GaugeFrameStyle.None
		scale = New GaugeLinearScale()
		' CreateSections assumes this 0 to 100 range. It centres the normal band on 50 and ends
		' the outer sections at 0 and 100.
		scale.MinLimit = 0
		scale.MaxLimit = 100
		scale.Width = 12
		scale.Size = New SizeF(0.9F, 0.01F)

		scale.BorderColor = Color.DarkGray
		scale.BorderWidth = 1
		scale.MinValue = 0
		scale.MaxValue = 100

		scale.MinorTickMarks.Visible = False
		scale.MajorTickMarks.Visible = False
		scale.MajorTickMarks.Interval = 10000
		scale.MajorTickMarks.IntervalOffset = 0
		scale.MinPin.Visible = False
		scale.MaxPin.Visible = False

		' This thin band uses the warning colour. It is listed first in the section array, ahead
		' of the five range bands.
		Dim arraySection As New GaugeSection(scale)
		arraySection.Width = 1
		arraySection.FillColor = New GradientFillColor(Color.FromArgb(255, 233, 179, 93))

		' Define sections for scale
		CreateSections(scale)
		' CreateSections must run before this line, because until it does the five section fields
		' are Nothing.
		scale.Sections.AddRange(New GaugeSection() {arraySection, LowSection, LowWarningSection, NormalSection, HighWarningSection, HighSection})

		' Add pointer to display value
		pointer = New GaugePointer(scale)
		pointer.Name = "pointer"
		pointer.Style = PointerStyle.Marker
		pointer.MarkerStyle = GaugeMarkerStyle.None
		pointer.Placement = DisplayPlacement.Center

		pointer.Width = 10
		pointer.Length = 11
		pointer.ScaleOffset = 3.2F
		pointer.Origin = PointerOrigin.Center
		pointer.OriginInterval = 0

		' Define pointer color and fill
		pointer.AllowUserChange = False
		pointer.FillColor = New GradientFillColor(Color.White)
		pointer.FillColor.BorderColor = Color.Black
		pointer.FillColor.BorderWidth = 1
		scale.Pointers.Add(pointer)

		' Set scale
		Me.LinearScales.Add(scale)
	End Sub

	''' <summary>
	''' Each band's end value is the next band's start value, so the five bands tile the scale with
	''' no gaps. They sit symmetrically about 50 because both warning bands share one width.
	''' </summary>
	Private Sub CreateSections(ByVal scale As GaugeLinearScale)
		' Example: NormalRange 40 and WarningRatio 0.25 give bands low 0-20, warning 20-30, normal
		' 30-70, warning 70-80 and high 80-100. If NormalRange × (1 + 2 × WarningRatio) exceeds
		' 100, lowLimit drops below 0 and highLimit rises above 100, so the outer sections get
		' reversed bounds.
		Dim warningWidth As Double = WarningRatio * NormalRange
		Dim normalStart As Double = 50 - NormalRange / 2
		Dim normalEnd As Double = normalStart + NormalRange
		Dim lowLimit As Double = normalStart - warningWidth
		Dim highLimit As Double = normalEnd + warningWidth

		LowSection = New GaugeSection(scale)
		LowSection.StartValue = 0
		LowSection.EndValue = lowLimit
		LowSection.FillColor = New GradientFillColor(Color.FromArgb(255, 218, 37, 1))

		LowWarningSection = New GaugeSection(scale)
		LowWarningSection.StartValue = lowLimit
		LowWarningSection.EndValue = normalStart
		LowWarningSection.FillColor = New GradientFillColor(Color.FromArgb(255, 233, 179, 93))

		NormalSection = New GaugeSection(scale)
		NormalSection.StartValue = normalStart
		NormalSection.EndValue = normalEnd
		NormalSection.FillColor = New GradientFillColor(Color.FromArgb(255, 75, 168, 129))

		HighWarningSection = New GaugeSection(scale)
		HighWarningSection.StartValue = normalEnd
		HighWarningSection.EndValue = highLimit
		HighWarningSection.FillColor = New GradientFillColor(Color.FromArgb(255, 233, 179, 93))

		HighSection = New GaugeSection(scale)
		HighSection.StartValue = highLimit
		HighSection.EndValue = 100
		HighSection.FillColor = New GradientFillColor(Color.FromArgb(255, 218, 37, 1))

	End Sub

End Class
