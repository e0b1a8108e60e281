' Holds a table of attenuation rows, four display flags and two reflection lines. The constructor
' assigns the flags before it builds the data line, because that build reads the flags to choose
' which row columns become x and y. Unless custom entry is set, usable rows are split into
' included and excluded point lists on AttenuationLineData. The overlay line always takes the
' given B value and one of the two K values. Changing a flag later raises PropertyChanged but does
' not rebuild either line.
Imports System.ComponentModel
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Geometry

Public Class AttenuationModel
    Implements INotifyPropertyChanged

    Public Property RowData As BindingList(Of Attenuation.AttenuationDataPoint)
    Public Property AttenuationLineData As AttenuationReflectionLine
    Public Property OverlayAttenuationLineData As AttenuationReflectionLine
    Public Sub New(rows As BindingList(Of Attenuation.AttenuationDataPoint), k_value As Double, k_value_pressure As Double, b_value As Double, simple_data_entry As Boolean, ppv_data_entry As Boolean, custom_data_entry As Boolean, ppv_shown_in_graph As Boolean)
        RowData = rows
        Me.IsCustomDataEntry = custom_data_entry
        Me.IsPPVDataEntry = ppv_data_entry
        Me.IsSimpleDataEntry = simple_data_entry
        Me.IsPPVShownInGraph = ppv_shown_in_graph

        'compute a best fit line through rows.
        If Not Me.IsCustomDataEntry Then
            ' With custom entry set, AttenuationLineData keeps its default of Nothing.
            DoBestFitLine()
        End If

        OverlayAttenuationLineData = New AttenuationReflectionLine()
        OverlayAttenuationLineData.DefaultCurve.BValue = b_value
        ' For example, with IsPPVShownInGraph True the overlay gets k_value; with False it gets
        ' k_value_pressure.
        OverlayAttenuationLineData.DefaultCurve.KValue = If(Me.IsPPVShownInGraph, k_value, k_value_pressure)

    End Sub

    Public Const PI_IS_PPV_DATA_ENTRY As String = "IsPPVDataEntry"
    Private _IsPPVDataEntry As Boolean = False
    Public Property IsPPVDataEntry As Boolean
        Get
            Return _IsPPVDataEntry
        End Get
        Set(value As Boolean)
            _IsPPVDataEntry = value
            ' Raised on every set, even when the value is unchanged.
            OnPropertyChanged(PI_IS_PPV_DATA_ENTRY)
        End Set
    End Property

    Public Const PI_IS_PPV_SHOWN_IN_GRAPH As String = "IsPPVShownInGraph"
    Private _IsPPVShownInGraph As Boolean
    Public Property IsPPVShownInGraph As Boolean
        Get
            Return _IsPPVShownInGraph
        End Get
        Set(value As Boolean)
            _IsPPVShownInGraph = value
            OnPropertyChanged(PI_IS_PPV_SHOWN_IN_GRAPH)
        End Set
    End Property

    Public Const PI_IS_SIMPLE_DATA_ENTRY As String = "IsSimpleDataEntry"
    Private _IsSimpleDataEntry As Boolean = False
    Public Property IsSimpleDataEntry As Boolean
        Get
            Return _IsSimpleDataEntry
        End Get
        Set(value As Boolean)
            _IsSimpleDataEntry = value
            OnPropertyChanged(PI_IS_SIMPLE_DATA_ENTRY)
        End Set
    End Property

    Public Const PI_IS_CUSTOM_DATA_ENTRY As String = "IsCustomDataEntry"
    Private _IsCustomDataEntry As Boolean
    Public Property IsCustomDataEntry As Boolean
        Get
            Return _IsCustomDataEntry
        End Get
        Set(value As Boolean)
            _IsCustomDataEntry = value
            OnPropertyChanged(PI_IS_CUSTOM_DATA_ENTRY)
        End Set
    End Property


    ''' <summary>
    ''' Maps each row to a point, with x as a scaled distance and y as a PPV or pressure value. The
    ''' point goes to the excluded list when ExcludeValue is set and to the included list otherwise.
    ''' The result replaces AttenuationLineData.
    ''' </summary>
    Private Sub DoBestFitLine()

        'build list of points.
        If RowData Is Nothing OrElse RowData.Count = 0 Then
            Return
        End If

        'filter the included points ONLY.
        Dim pnts = New List(Of Point3)()
        Dim excluded_points = New List(Of Point3)
        Dim r As Attenuation.AttenuationDataPoint
        For Each r In RowData
            Dim x = If(Me.IsSimpleDataEntry, r.CustomSD, r.CalculatedSD)
            Dim y As Double
            ' PPV entry plots SensorPPV when PPV is shown; any other entry plots EquivalentPPV
            ' when PPV is shown. Either mode plots EquivalentPressure when pressure is shown.
            If Me.IsPPVDataEntry Then
                y = If(Me.IsPPVShownInGraph, r.SensorPPV, r.EquivalentPressure)
            Else
                y = If(Me.IsPPVShownInGraph, r.EquivalentPPV, r.EquivalentPressure)
            End If
            ' Rows with a zero, negative or NaN y, or a zero or negative x, are dropped. A NaN x
            ' passes here because comparisons with NaN are false, but the next check rejects it.
            If y < 0 OrElse x < 0 OrElse y = 0 OrElse x = 0 OrElse Double.IsNaN(y) Then
                Continue For
            End If

            ' Infinite values of x or y are also dropped, so only finite positive pairs become
            ' points.
            If Not Double.IsNaN(x) AndAlso Not Double.IsInfinity(y) AndAlso Not Double.IsInfinity(x) Then
                If r.ExcludeValue = False Then
                    pnts.Add(New Point3(x, y, 0))
                Else
                    excluded_points.Add(New Point3(x, y, 0))
                End If
            End If
        Next

        ' With no usable rows, the line is set to Nothing. When only one list has points, the
        ' other list property is left at its default.
        If pnts.Count > 0 OrElse excluded_points.Count > 0 Then
            AttenuationLineData = New AttenuationReflectionLine()

            If pnts.Count > 0 Then
                AttenuationLineData.DataPoints = pnts
            End If
            If excluded_points.Count > 0 Then
                AttenuationLineData.ExcludedDataPoints = excluded_points
            End If

        Else
            AttenuationLineData = Nothing
        End If

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub


End Class
