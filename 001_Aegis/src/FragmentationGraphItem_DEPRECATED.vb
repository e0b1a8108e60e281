' Saves and restores the fragmentation graph's own settings (cumulative flag, logarithmic flag,
' and the ore, host rock and total plot styles) after the base graph data, and exposes them as
' properties that redraw and raise change notifications. ReadFromStream and writeToStream must
' stay in mirrored order: base data, version integer, cumulative, logarithmic, then the ore, host
' rock and total styles. After a read, each style object is wired so that its own changes surface
' as a change of this item under the matching identifier. buildPropertySettingsList registers
' property-grid entries keyed by the same identifier constants.
Partial Public Class FragmentationGraphItem_DEPRECATED
    Inherits GraphItem_DEPRECATED
    ''' <summary>
    ''' Written into the stream on save and compared on load; a stored number above this value makes
    ''' the load fail.
    ''' </summary>
    Private _CURRENT_VERSION As Integer

    ''' <summary>
    ''' Each identifier equals the name of the property it describes and is used both as the
    ''' property-grid key and as the name raised through OnPropertyChanged.
    ''' </summary>
    Public Const CUMULATIVE_PROPERTY_IDENTIFIER As String = "Cumulative"
    Private _cumalative As Boolean

    Public Const LOGARITHMIC_PROPERTY_IDENTIFIER As String = "Logarithmic"
    Private _logarithmic As Boolean

    Public Const ORE_DISTRIBUTION_PROPERTY_IDENTIFIER As String = "OreDistributionStyle"
    Private _oreDistributionStyle As PlotStyle

    Public Const HOST_ROCK_DISTRIBUTION_PROPERTY_IDENTIFIER As String = "HostRockDistributionStyle"
    Private _hostRockDistributionStyle As PlotStyle

    Public Const TOTAL_DISTRIBUTION_PROPERTY_IDENTIFIER As String = "TotalDistributionStyle"
    Private _totalDistributionStyle As PlotStyle

    ''' <summary>
    ''' The base class consumes its data first, so this reader starts exactly where writeToStream
    ''' began writing.
    ''' </summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        MyBase.ReadFromStream(inputStream)
        Dim version = 1
        Dim reader As IO.BinaryReader
        If True Then
            reader = New IO.BinaryReader(inputStream)
            ' A stored version equal to or lower than _CURRENT_VERSION continues; a higher one
            ' throws with the localized message and nothing below is read.
            If (reader.ReadInt32() > _CURRENT_VERSION) Then
                Throw New Exception(My.Resources.Strings.str_current_version)
            End If
            _cumalative = reader.ReadBoolean
        End If

        _logarithmic = reader.ReadBoolean

        ' The three styles are read in the order ore, host rock, total, matching writeToStream;
        ' swapping either side would assign styles to the wrong distribution.
        _oreDistributionStyle = readPlotStyle(reader)
        _hostRockDistributionStyle = readPlotStyle(reader)
        _totalDistributionStyle = readPlotStyle(reader)
        ' Handlers are attached to the objects just read, so a later replacement of a style field
        ' would need its handler attached again.
        setupDistributionStyleHandlers()
    End Sub

    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' saveAsReleaseVersion is passed only to the base class; this class writes the same layout
        ' for every version.
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim version = 1

        Dim writer As IO.BinaryWriter
        If True Then
            writer = New IO.BinaryWriter(outputStream)
            writer.Write(_CURRENT_VERSION)
            writer.Write(_cumalative)
        End If

        writer.Write(_logarithmic)
        writePlotStyle(_oreDistributionStyle, writer)
        writePlotStyle(_hostRockDistributionStyle, writer)
        writePlotStyle(_totalDistributionStyle, writer)
        ' Flush pushes buffered bytes to outputStream; the writer is not disposed here, so this
        ' method does not close the stream.
        writer.Flush()
    End Sub

    Public Property Cumulative As Boolean
        Set
            ' Setting the current value returns early, so no redraw and no notification happen.
            If Me._cumalative = value Then Exit Property
            Me._cumalative = value
            ' For example, setting True gives YMax 103 and the cumulative-passing label, while
            ' setting False gives YMax 0.001 and the plain passing label.
            If Me._cumalative Then
                YMax = 103
                YLabel.Text = My.Resources.UI_Strings.str_Cumulative_Passing
            Else
                YLabel.Text = My.Resources.UI_Strings.str_Passing
                YMax = 0.001
            End If

            ' The plot is redrawn before listeners are notified of the change.
            drawPlots()
            OnPropertyChanged(CUMULATIVE_PROPERTY_IDENTIFIER)
        End Set
        Get
            Return Me._cumalative
        End Get
    End Property

    Public Property Logarithmic As Boolean
        Set
            ' Same early return as Cumulative, but the axis limits and label are left unchanged.
            If Me._logarithmic = value Then Exit Property
            Me._logarithmic = value
            drawPlots()
            OnPropertyChanged(LOGARITHMIC_PROPERTY_IDENTIFIER)
        End Set
        Get
            Return Me._logarithmic
        End Get
    End Property

    ''' <summary>
    ''' Read-only because callers edit the style object itself; those edits return as notifications
    ''' through the handlers set up after loading.
    ''' </summary>
    Public ReadOnly Property OreDistributionStyle As PlotStyle
        Get
            Return Me._oreDistributionStyle
        End Get
    End Property

    Public ReadOnly Property HostRockDistributionStyle As PlotStyle
        Get
            Return Me._hostRockDistributionStyle
        End Get
    End Property

    Public ReadOnly Property TotalDistributionStyle As PlotStyle
        Get
            Return Me._totalDistributionStyle
        End Get
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()
        ' Five entries are appended after the base entries; every entry except Logarithmic is
        ' placed in the plot-styles category.
        Dim pCumulative As New DevComponents.DotNetBar.PropertySettings(CUMULATIVE_PROPERTY_IDENTIFIER)
        pCumulative.DisplayName = My.Resources.UI_Strings.str_Cumulative
        pCumulative.Category = My.Resources.UI_Strings.str_Plot_Styles
        _propertySettingsList.Add(pCumulative)

        Dim pLogarithmic As New DevComponents.DotNetBar.PropertySettings(LOGARITHMIC_PROPERTY_IDENTIFIER)
        pLogarithmic.DisplayName = My.Resources.UI_Strings.str_Logarithmic
        _propertySettingsList.Add(pLogarithmic)

        Dim pOreStyle As New DevComponents.DotNetBar.PropertySettings(ORE_DISTRIBUTION_PROPERTY_IDENTIFIER)
        pOreStyle.DisplayName = My.Resources.UI_Strings.str_Ore_Distribution_Style
        pOreStyle.Category = My.Resources.UI_Strings.str_Plot_Styles
        _propertySettingsList.Add(pOreStyle)

        Dim pHostRockStyle As New DevComponents.DotNetBar.PropertySettings(HOST_ROCK_DISTRIBUTION_PROPERTY_IDENTIFIER)
        pHostRockStyle.DisplayName = My.Resources.UI_Strings.str_Host_Rock_Distribution_Style
        pHostRockStyle.Category = My.Resources.UI_Strings.str_Plot_Styles
        _propertySettingsList.Add(pHostRockStyle)

        Dim pTotal As New DevComponents.DotNetBar.PropertySettings(TOTAL_DISTRIBUTION_PROPERTY_IDENTIFIER)
        pTotal.DisplayName = My.Resources.UI_Strings.str_Total_Distribution_Style
        pTotal.Category = My.Resources.UI_Strings.str_Plot_Styles
        _propertySettingsList.Add(pTotal)
    End Sub

    Private Sub setupDistributionStyleHandlers()
        ' Whatever inner property of a style changes, this item reports only that style's
        ' identifier.
        AddHandler _oreDistributionStyle.PropertyChanged, AddressOf OnOreDistributionStyleChanged
        AddHandler _hostRockDistributionStyle.PropertyChanged, AddressOf OnHostRockDistributionStyleChanged
        AddHandler _totalDistributionStyle.PropertyChanged, AddressOf OnTotalDistributionStyleChanged
    End Sub

    Protected Overrides Function drawPlots() As String
        ' The base drawing runs for its effects; callers of this override always receive Nothing.
        Dim ans = MyBase.drawPlots
        Return Nothing
    End Function

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            ' Places this graph in the blast context of the report.
            Return IReportItem.ItemContext.Blast
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Fragmentation_Graph
        End Get
    End Property

    Private Sub OnOreDistributionStyleChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        ' sender and e are not inspected; any change of the ore style raises the same
        ' notification.
        OnPropertyChanged(ORE_DISTRIBUTION_PROPERTY_IDENTIFIER)
    End Sub

    Private Sub OnHostRockDistributionStyleChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(HOST_ROCK_DISTRIBUTION_PROPERTY_IDENTIFIER)
    End Sub

    Private Sub OnTotalDistributionStyleChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(TOTAL_DISTRIBUTION_PROPERTY_IDENTIFIER)
    End Sub
End Class
