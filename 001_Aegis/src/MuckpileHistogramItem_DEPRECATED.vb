' Histogram report item that shows muckpile data by size range, either as tonnage or as value,
' built on the deprecated graph item base. Three settings are exposed under string identifiers:
' the value type and two colours. These identifiers are registered in the property settings list
' and passed to OnPropertyChanged when a setting changes. Persistence lets the base class write
' its data first, then appends a version, the value type, both colours and the context, and
' reading consumes them in that same order.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Charts
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Math.Units

Partial Public Class MuckpileHistogramItem_DEPRECATED
    Inherits GraphItem_DEPRECATED

    ''' <summary>
    ''' the visual context in which this item is being displayed.
    ''' </summary>
    Private _context As IReportItem.ItemContext

    Public Enum ValueType
        Tonnage
        Value
    End Enum

    Public Const VALUE_PROPERTY_IDENTIFIER As String = "Value"

    Private _value As ValueType

    ''' <summary>
    ''' Selects what the Y axis shows. It reconfigures title, Y label, Y units and Y range together,
    ''' so the chart always matches the chosen type.
    ''' </summary>
    Public Property Value As ValueType
        Get
            Return _value
        End Get
        Set
            ' Only a real change reconfigures the axis and raises a notification, so setting the
            ' current value again does nothing.
            If _value <> value Then
                _value = value
                Select Case _value
                    Case ValueType.Tonnage
                        Title.Text = My.Resources.UI_Strings.str_Tonnage_by_Size_Range
                        YLabel.Text = My.Resources.UI_Strings.str_Tonnage
                        ' Tonnage uses a metric ton to kilogram converter and pins YMin at 0.
                        ' Value has no unit converter and leaves both bounds NaN.
                        YUnits = New WeightConverter(Weight.unit.metric_ton, Weight.unit.kilogram)
                        MyBase.YMin = 0
                        MyBase.YMax = Double.NaN
                    Case ValueType.Value
                        Title.Text = My.Resources.UI_Strings.str_Value_by_Size_Range
                        YLabel.Text = My.Resources.UI_Strings.str_Value1
                        YUnits = Nothing
                        MyBase.YMin = Double.NaN
                        MyBase.YMax = Double.NaN
                End Select
                OnPropertyChanged(VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const ORE_COLOR_PROPERTY_IDENTIFIER As String = "OreColor"

    Private _oreColor As Color

    Public Property OreColor As Color
        Get
            Return _oreColor
        End Get
        Set
            If _oreColor <> value Then
                _oreColor = value
                OnPropertyChanged(ORE_COLOR_PROPERTY_IDENTIFIER)
                ' Unlike Value, a colour change redraws the plots right away.
                drawPlots()
            End If
        End Set
    End Property

    Public Const HOST_ROCK_COLOR_PROPERTY_IDENTIFIER As String = "HostRockColor"

    Private _hostRockColor As Color

    Public Property HostRockColor As Color
        Get
            Return _hostRockColor
        End Get
        Set
            If Not _hostRockColor = value Then
                _hostRockColor = value
                OnPropertyChanged(HOST_ROCK_COLOR_PROPERTY_IDENTIFIER)
                drawPlots()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The X range is fixed at NaN and writes are ignored, so neither property settings nor
    ''' deserialization can give this histogram an explicit X range.
    ''' </summary>
    Public Overrides Property XMin As Double
        Get
            Return Double.NaN
        End Get
        Set(value As Double)
            'no-op
        End Set
    End Property

    Public Overrides Property XMax As Double
        Get
            Return Double.NaN
        End Get
        Set(value As Double)
            'no-op
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        Dim value_settings As PropertySettings
        Dim ore_color_settings As PropertySettings
        Dim host_rock_color_settings As PropertySettings

        ' Base settings come first, so the three entries below follow the inherited ones in the
        ' list.
        MyBase.buildPropertySettingsList()
        'value 
        value_settings = New PropertySettings(VALUE_PROPERTY_IDENTIFIER)
        value_settings.DisplayName = My.Resources.UI_Strings.str_Value1
        _propertySettingsList.Add(value_settings)
        'use proper name for line 1 color
        ore_color_settings = New PropertySettings(ORE_COLOR_PROPERTY_IDENTIFIER)
        ore_color_settings.DisplayName = My.Resources.UI_Strings.str_Ore_Color
        _propertySettingsList.Add(ore_color_settings)
        'line 2
        host_rock_color_settings = New PropertySettings(HOST_ROCK_COLOR_PROPERTY_IDENTIFIER)
        host_rock_color_settings.DisplayName = My.Resources.UI_Strings.str_Host_Rock_Color
        _propertySettingsList.Add(host_rock_color_settings)

    End Sub

    Private _CURRENT_VERSION As Integer

    ''' <summary>
    ''' Fields are assigned directly rather than through the properties, so reading neither raises
    ''' change notifications nor redraws. Title and label are also not reset here.
    ''' </summary>
    Public Overrides Sub ReadFromStream(inputStream As Stream)
        Dim reader As BinaryReader
        Dim version As Int32

        MyBase.ReadFromStream(inputStream)
        reader = New BinaryReader(inputStream)
        version = reader.ReadInt32
        ' Any stored version outside 1 to _CURRENT_VERSION is rejected before further bytes are
        ' read.
        If version < 1 Or version > _CURRENT_VERSION Then
            Throw New Exception("Incompatible version number!")
        End If
        _value = CType(reader.ReadInt32, ValueType)
        _oreColor = reader.ReadColor()
        _hostRockColor = reader.ReadColor()
        'validate the variables set.
        Select Case _value
            Case ValueType.Tonnage
                ' YUnits is derived again from the stored type because it is not itself persisted.
                YUnits = New WeightConverter(Weight.unit.metric_ton, Weight.unit.kilogram)
            Case ValueType.Value
                YUnits = Nothing
        End Select
        ' Only version 2 and later streams carry the context, so older data keeps the field's
        ' current value.
        If version >= 2 Then
            _context = CType(reader.ReadInt32, IReportItem.ItemContext)
        End If
    End Sub

    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim writer As BinaryWriter

        ' The base class data must come first, since ReadFromStream reads the base part before
        ' this item's version number.
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        writer = New BinaryWriter(outputStream)
        writer.Write(_CURRENT_VERSION)
        writer.Write(CInt(_value))
        writer.Write(_oreColor)
        writer.Write(_hostRockColor)
        writer.Write(CInt(_context))
        writer.Flush()
    End Sub

    'Draws the plots if any needed
    Protected Overrides Function drawPlots() As String
        ' No extra plots are drawn beyond the base class, and the function always returns Nothing.
        MyBase.drawPlots()
        drawPlots = Nothing
    End Function

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property

    ''' <summary>
    ''' Resetting the range before redrawing ensures the new context is plotted with freshly
    ''' computed bounds.
    ''' </summary>
    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()
        ResetRange()
        drawPlots()
    End Sub

End Class
