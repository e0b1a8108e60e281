' Holds the display settings of a grid: a flag for whether grid lines are shown, plus one
' AxisDisplaySettings object for each of the X, Y and Z axes. Each setter raises PropertyChanged
' only when the value changes. Each axis getter replaces a Nothing field with a new object. Read
' and Write stream a version number, then the X, Y and Z axis settings, then the grid line flag,
' in that order. Clone copies an instance by writing it to a memory stream and reading it back,
' and the shared DefaulValue functions build preset instances.
Imports calmeZo.Utilities.Serialization.Binary
Imports System.IO
Imports calmeZo.Aegis.Base
Imports UUBase.Common.Core.Interfaces

Partial Public Class GridDisplaySettings
	Implements UUBase.Common.Core.Interfaces.IBindableObject, UUBase.Common.Core.Interfaces.IStreamable

#Region "Constants"

	''' <summary>
	''' Version number written ahead of the fields. Version 1 streams hold only the X and Y axis
	''' settings; version 2 adds the Z axis settings and the grid line flag.
	''' </summary>
	Const CurrentVersion As Integer = 2

#End Region

#Region "Constructors"

	''' <summary>Grid lines shown, each axis with the default axis settings.</summary>
	Public Sub New()
		m_ShowGridLines = True
		m_XAxisDisplaySettings = New AxisDisplaySettings()
		m_YAxisDisplaySettings = New AxisDisplaySettings()
		m_ZAxisDisplaySettings = New AxisDisplaySettings()
	End Sub

	''' <summary>Settings read from a stream written by <see cref="Write"/>.</summary>
	Public Sub New(inputStream As System.IO.Stream)
		' The default constructor runs first, so a version 1 stream leaves the Z axis at a new
		' AxisDisplaySettings and ShowGridLines at True.
		Me.New()
		Read(inputStream)
	End Sub

#End Region

#Region "Property Notification"

	Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	''' <summary>
	''' Every setter passes the same text as its matching PI_ constant, so listeners can compare the
	''' event's property name against those constants.
	''' </summary>
	Public Sub OnPropertyChanged(property_str As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(property_str))
	End Sub
#End Region

#Region "Show Grid Lines"
	Private m_ShowGridLines As Boolean
	Public Const PI_SHOW_GRID_LINES As String = "ShowGridLines"

	Public Property ShowGridLines() As Boolean
		Get
			Return m_ShowGridLines
		End Get
		Set(ByVal value As Boolean)
			' Returning early keeps PropertyChanged from firing when the flag is set to its
			' current value.
			If value = m_ShowGridLines Then Exit Property
			m_ShowGridLines = value
			OnPropertyChanged("ShowGridLines")
		End Set
	End Property

#End Region

#Region "Angle Grid Snaps (Legacy)"

#Region "X Axis Display Settings"

	Private m_XAxisDisplaySettings As AxisDisplaySettings
	Public Const PI_X_AXIS_DISPLAY_SETTINGS As String = "XAxisDisplaySettings"

	Public Property XAxisDisplaySettings As AxisDisplaySettings
		Get
			' Filling a Nothing field goes through the setter, so a getter call can itself raise
			' PropertyChanged.
			If m_XAxisDisplaySettings Is Nothing Then
				Me.XAxisDisplaySettings = New AxisDisplaySettings
			End If
			Return m_XAxisDisplaySettings
		End Get
		Set(ByVal value As AxisDisplaySettings)
			' Object.Equals defers to the value's own Equals, so assigning an equal but distinct
			' object keeps the old instance and raises no event.
			If Object.Equals(value, m_XAxisDisplaySettings) Then Exit Property
			m_XAxisDisplaySettings = value
			OnPropertyChanged("XAxisDisplaySettings")
		End Set
	End Property


#End Region

#Region "Y Axis Display Settings"

	Private m_YAxisDisplaySettings As AxisDisplaySettings
	Public Const PI_Y_AXIS_DISPLAY_SETTINGS As String = "YAxisDisplaySettings"

	Public Property YAxisDisplaySettings As AxisDisplaySettings
		Get
			If m_YAxisDisplaySettings Is Nothing Then
				Me.YAxisDisplaySettings = New AxisDisplaySettings
			End If
			Return m_YAxisDisplaySettings
		End Get
		Set(ByVal value As AxisDisplaySettings)
			If Object.Equals(value, m_YAxisDisplaySettings) Then Exit Property
			m_YAxisDisplaySettings = value
			OnPropertyChanged("YAxisDisplaySettings")
		End Set
	End Property


#End Region

#Region "Z Axis Display Settings"

	Private m_ZAxisDisplaySettings As AxisDisplaySettings
	Public Const PI_Z_AXIS_DISPLAY_SETTINGS As String = "ZAxisDisplaySettings"

	Public Property ZAxisDisplaySettings As AxisDisplaySettings
		Get
			If m_ZAxisDisplaySettings Is Nothing Then
				Me.ZAxisDisplaySettings = New AxisDisplaySettings
			End If
			Return m_ZAxisDisplaySettings
		End Get
		Set(ByVal value As AxisDisplaySettings)
			If Object.Equals(value, m_ZAxisDisplaySettings) Then Exit Property
			m_ZAxisDisplaySettings = value
			OnPropertyChanged("ZAxisDisplaySettings")
		End Set
	End Property


	''' <summary>
	''' Two instances are equal only when their runtime types are identical, their X, Y and Z axis
	''' settings match by Object.Equals, and their grid line flags match. A subclass instance
	''' therefore never equals a base instance.
	''' </summary>
	Public Overrides Function Equals(obj As Object) As Boolean

		Dim settings As GridDisplaySettings

		If Me Is obj Then Return True

		If obj Is Nothing OrElse Not obj.GetType Is Me.GetType Then Return False

		settings = obj

		If Not Object.Equals(XAxisDisplaySettings, settings.XAxisDisplaySettings) Then Return False
		If Not Object.Equals(YAxisDisplaySettings, settings.YAxisDisplaySettings) Then Return False
		If Not Object.Equals(ZAxisDisplaySettings, settings.ZAxisDisplaySettings) Then Return False
		If ShowGridLines <> settings.ShowGridLines Then Return False

		Return True

	End Function

#End Region

#End Region

#Region "Serialization & Versioning"

	Public Sub Read(inputStream As System.IO.Stream) Implements IStreamable.Read

		Dim br As BinaryReader, Version As Integer

		br = New BinaryReader(inputStream)
		Version = br.ReadInt32 '- we first read the version

		' CheckVersion is given the supported version, the stored version and the type name before
		' any field is read.
		VersionHelpers.CheckVersion(CurrentVersion, Version, Me.GetType.Name)

		If Version >= 1 Then
			' Each axis constructor reads its own section from the shared stream. The order here
			' must match Write: X, then Y, then Z, then the flag.
			XAxisDisplaySettings = New AxisDisplaySettings(inputStream)
			YAxisDisplaySettings = New AxisDisplaySettings(inputStream)

		End If

		If Version >= 2 Then
			ZAxisDisplaySettings = New AxisDisplaySettings(inputStream)

			' The flag follows the Z axis section in the stream. When Read is called on version 1
			' data, the flag keeps whatever value it already had.
			ShowGridLines = br.ReadBoolean()
		End If

	End Sub

	Public Sub Write(outputStream As System.IO.Stream, saveAsReleaseVersion As Version) Implements IStreamable.Write

		Dim bw As New BinaryWriter(outputStream)

		' Always writes CurrentVersion and the full version 2 layout; saveAsReleaseVersion is only
		' passed on to the axis settings.
		bw.Write(CurrentVersion) '- we first write the version

		XAxisDisplaySettings.Write(outputStream, saveAsReleaseVersion)
		YAxisDisplaySettings.Write(outputStream, saveAsReleaseVersion)

		ZAxisDisplaySettings.Write(outputStream, saveAsReleaseVersion)
		bw.Write(ShowGridLines)

	End Sub

	Public Function Clone() As GridDisplaySettings

		Dim ms As MemoryStream

		ms = New MemoryStream

		Write(ms, calmeZo.Aegis.Base.Version.MostRecent)

		' Write leaves the position at the end of the stream. Without rewinding, the reading
		' constructor would find no data.
		ms.Seek(0, SeekOrigin.Begin)

		Return New GridDisplaySettings(ms)

	End Function

#End Region


#Region "IBindableObject Implementation"

	''' <summary>
	''' Satisfies IBindableObject.Clone by returning the stream round-trip copy from Clone.
	''' </summary>
	Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
		Return Clone()
	End Function

	''' <summary>
	''' Copies into this instance's existing axis objects through their own Load rather than
	''' replacing the references. Input that is Nothing or not a GridDisplaySettings is ignored.
	''' </summary>
	Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
		Dim userSettings As GridDisplaySettings
		userSettings = TryCast(settings, GridDisplaySettings)

		If userSettings IsNot Nothing Then
			XAxisDisplaySettings.Load(userSettings.XAxisDisplaySettings)
			YAxisDisplaySettings.Load(userSettings.YAxisDisplaySettings)

			ZAxisDisplaySettings.Load(userSettings.ZAxisDisplaySettings)

			ShowGridLines = userSettings.ShowGridLines
		End If
	End Sub

#End Region

#Region "Default Values"

	''' <summary>
	''' Starts from the constructor defaults and overrides them. Grid lines are hidden, and every
	''' axis is shown with automatic step size, a label rounding of 1 applied and 10-point Arial
	''' labels. Axis lines are solid black with width 1 and alpha 64 for minor lines against 128 for
	''' major lines, so minor lines draw fainter.
	''' </summary>
	Public Shared Function DefaulValue() As GridDisplaySettings
		DefaulValue = New GridDisplaySettings
		DefaulValue.ShowGridLines = False

		DefaulValue.XAxisDisplaySettings.AutomaticStepSize = True
		DefaulValue.YAxisDisplaySettings.AutomaticStepSize = True
		DefaulValue.ZAxisDisplaySettings.AutomaticStepSize = True

		DefaulValue.XAxisDisplaySettings.ShowAxis = True
		DefaulValue.YAxisDisplaySettings.ShowAxis = True
		DefaulValue.ZAxisDisplaySettings.ShowAxis = True

		DefaulValue.XAxisDisplaySettings.MinorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(64, Color.Black), 1, System.Drawing.Drawing2D.DashStyle.Solid)
		DefaulValue.XAxisDisplaySettings.MajorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(128, Color.Black), 1, System.Drawing.Drawing2D.DashStyle.Solid)
		DefaulValue.YAxisDisplaySettings.MinorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(64, Color.Black), 1, System.Drawing.Drawing2D.DashStyle.Solid)
		DefaulValue.YAxisDisplaySettings.MajorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(128, Color.Black), 1, System.Drawing.Drawing2D.DashStyle.Solid)
		DefaulValue.ZAxisDisplaySettings.MinorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(64, Color.Black), 1, System.Drawing.Drawing2D.DashStyle.Solid)
		DefaulValue.ZAxisDisplaySettings.MajorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(128, Color.Black), 1, System.Drawing.Drawing2D.DashStyle.Solid)

		DefaulValue.ZAxisDisplaySettings.LabelTextStyle = New UUBase.Common.ObjectStyles.TextStyle With {
		.TextFont = New Font("Arial", 10)
		}

		DefaulValue.XAxisDisplaySettings.LabelTextStyle = New UUBase.Common.ObjectStyles.TextStyle With {
		.TextFont = New Font("Arial", 10)
		}

		DefaulValue.YAxisDisplaySettings.LabelTextStyle = New UUBase.Common.ObjectStyles.TextStyle With {
		.TextFont = New Font("Arial", 10)
		}

		DefaulValue.XAxisDisplaySettings.LabelRounding = 1
		DefaulValue.YAxisDisplaySettings.LabelRounding = 1
		DefaulValue.ZAxisDisplaySettings.LabelRounding = 1

		DefaulValue.XAxisDisplaySettings.ApplyRounding = True
		DefaulValue.YAxisDisplaySettings.ApplyRounding = True
		DefaulValue.ZAxisDisplaySettings.ApplyRounding = True
	End Function

	''' <summary>
	''' Returns the default grid settings for RingView.
	''' </summary>
	''' <returns></returns>
	Public Shared Function DefaulValue_RingView() As GridDisplaySettings

		' Same as DefaulValue except that the X and Y axes are hidden; the Z axis stays shown.
		DefaulValue_RingView = DefaulValue()

		DefaulValue_RingView.XAxisDisplaySettings.ShowAxis = False
		DefaulValue_RingView.YAxisDisplaySettings.ShowAxis = False
	End Function

#End Region

End Class
