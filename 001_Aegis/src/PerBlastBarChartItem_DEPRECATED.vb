' Defines a chart report item holding one colour, which it saves after the base item's data in a
' versioned binary block. On redraw it checks that a project, scenario, ore and host rock are set,
' then sizes the X axis to the scenario's blast count.
Imports System.Windows.Forms.DataVisualization.Charting
Imports calmeZo.Utilities.Serialization.Binary

#Region "General"

Public Class PerBlastBarChartItem_DEPRECATED
    Inherits GraphItem_DEPRECATED

    Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"

    Private _color As Color
    Private _CURRENT_VERSION As Integer

    ''' <summary>
    ''' Setting the same colour does nothing; a new colour raises the change notification and then
    ''' redraws.
    ''' </summary>
    Public Property Color As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            If _color <> value Then
                _color = value
                OnPropertyChanged(COLOR_PROPERTY_IDENTIFIER)
                drawPlots()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both axis limits read as NaN and ignore outside writes; drawPlots sets the base limits
    ''' directly instead.
    ''' </summary>
    Public Overrides Property XMin As Double
        Get
            Return Double.NaN
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    Public Overrides Property XMax As Double
        Get
            Return Double.NaN
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim setting As DevComponents.DotNetBar.PropertySettings = New DevComponents.DotNetBar.PropertySettings(COLOR_PROPERTY_IDENTIFIER)
        setting.DisplayName = My.Resources.UI_Strings.str_Color
        _propertySettingsList.Add(setting)
    End Sub

    ''' <summary>
    ''' Reads in the order writeToStream writes: base data, version number, colour. The colour goes
    ''' straight into the field, so loading raises no notification or redraw.
    ''' </summary>
    Private Sub ReadFromStream(ByVal inputStream As IO.Stream)
        MyBase.ReadFromStream(inputStream)

        Dim reader As New IO.BinaryReader(inputStream)

        Dim versionRead As Integer = reader.ReadInt32
        If versionRead > _CURRENT_VERSION Then
            Throw New Exception("Cannot load Report Template from later version of software.")
        End If

        _color = reader.ReadColor
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Dim writer As New IO.BinaryWriter(outputStream)

        writer.Write(_CURRENT_VERSION)

        writer.Write(_color)

        ' The writer is flushed but not disposed, since disposing it would close the caller's
        ' stream.
        writer.Flush()
    End Sub

    Protected Overrides Function drawPlots() As String
        Dim reply As String

        MyBase.drawPlots()

        ' Only the first missing item's message is returned; Nothing means the axis was set.
        If _project Is Nothing Then
            reply = My.Resources.UI_Strings.str_No_Project1
        ElseIf _scenario Is Nothing Then
            reply = My.Resources.UI_Strings.str_No_Scenario
        ElseIf _project.Ore Is Nothing Then
            reply = My.Resources.UI_Strings.str_No_ore_set
        ElseIf _project.HostRock Is Nothing Then
            reply = My.Resources.UI_Strings.str_No_host_rock_set
        Else
            MyBase.XMin = 0
            ' With 3 blasts the axis runs from 0 to 4.
            MyBase.XMax = _scenario.Blasts.Count + 1

            reply = Nothing
        End If

        Return reply
    End Function

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property
End Class

#End Region
