' Groups four settings objects into one bindable object: the report settings and the ring, plan
' and long-section view item display settings. Each getter creates its object on first read, so
' callers never get Nothing back from a getter. Copying is handed to each child's own Load method.
' Clone fills a new instance from this one, Load fills this one from another, and DefaultValue
' fills a new one from fresh defaults. Only the setters raise PropertyChanged, using the matching
' name constant; Load raises no event from this class.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

Public Class DefaultReportSettings
    Implements INotifyPropertyChanged
    Implements IBindableObject

#Region "Property ReportSettings"
    Public Const PI_REPORT_SETTINGS As String = "ReportSettings"
    Private _reportSettings As ReportSettings
    Public Property ReportSettings() As ReportSettings
        Get
            ' Creates the object lazily, so the first read of a never-set property returns a new
            ' default object.
            If _reportSettings Is Nothing Then
                _reportSettings = New ReportSettings
            End If
            Return _reportSettings
        End Get
        Set(ByVal value As ReportSettings)
            ' Compares against the getter rather than the field, so a Nothing field is first
            ' replaced by a new object. Assigning Nothing then still counts as a change and raises
            ' the event, which the other three setters do not do.
            If value IsNot Me.ReportSettings Then
                _reportSettings = value
                Call OnPropertyChanged(PI_REPORT_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "Property RingViewItemDisplaySettings"
    Public Const PI_RING_VIEW_ITEM_DISPLAY_SETTINGS As String = "RingViewItemDisplaySettings"
    Private _ringViewItemDisplaySettings As RingViewItemDisplaySettings
    Public Property RingViewItemDisplaySettings() As RingViewItemDisplaySettings
        Get
            If _ringViewItemDisplaySettings Is Nothing Then
                ' Unlike the other children, this default comes from the type's DefaultValue
                ' factory rather than its constructor.
                _ringViewItemDisplaySettings = RingViewItemDisplaySettings.DefaultValue()
            End If
            Return _ringViewItemDisplaySettings
        End Get
        Set(ByVal value As RingViewItemDisplaySettings)
            ' Uses a reference comparison. Assigning the same instance again raises no event, even
            ' if its contents were changed in place.
            If value IsNot _ringViewItemDisplaySettings Then
                _ringViewItemDisplaySettings = value
                Call OnPropertyChanged(PI_RING_VIEW_ITEM_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "Property PlanViewItemDisplaySettings"
    Public Const PI_PLAN_VIEW_ITEM_DISPLAY_SETTINGS As String = "PlanViewItemDisplaySettings"
    Private _planViewItemDisplaySettings As PlanViewItemDisplaySettings
    Public Property PlanViewItemDisplaySettings() As PlanViewItemDisplaySettings
        Get
            If _planViewItemDisplaySettings Is Nothing Then
                _planViewItemDisplaySettings = New PlanViewItemDisplaySettings
            End If
            Return _planViewItemDisplaySettings
        End Get
        Set(ByVal value As PlanViewItemDisplaySettings)
            If value IsNot _planViewItemDisplaySettings Then
                _planViewItemDisplaySettings = value
                Call OnPropertyChanged(PI_PLAN_VIEW_ITEM_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "Property LongSectionViewItemDisplaySettings"
    Public Const PI_LONG_SECTION_VIEW_ITEM_DISPLAY_SETTINGS As String = "LongSectionViewItemDisplaySettings"
    Private _longSectionViewItemDisplaySettings As LongSectionViewItemDisplaySettings
    Public Property LongSectionViewItemDisplaySettings() As LongSectionViewItemDisplaySettings
        Get
            If _longSectionViewItemDisplaySettings Is Nothing Then
                _longSectionViewItemDisplaySettings = New LongSectionViewItemDisplaySettings
            End If
            Return _longSectionViewItemDisplaySettings
        End Get
        Set(ByVal value As LongSectionViewItemDisplaySettings)
            If value IsNot _longSectionViewItemDisplaySettings Then
                _longSectionViewItemDisplaySettings = value
                Call OnPropertyChanged(PI_LONG_SECTION_VIEW_ITEM_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "INotifyPropertyChanged implementation"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Protected, so derived classes can raise notifications under their own property names.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

    ''' <summary>
    ''' Each child of the new instance is created by its getter and then loaded from the matching
    ''' child here. The copy therefore never shares child references with this object.
    ''' </summary>
    Public Function Clone() As DefaultReportSettings
        Dim result As New DefaultReportSettings
        result.ReportSettings.Load(Me.ReportSettings)
        result.RingViewItemDisplaySettings.Load(Me.RingViewItemDisplaySettings)
        result.PlanViewItemDisplaySettings.Load(Me.PlanViewItemDisplaySettings)
        result.LongSectionViewItemDisplaySettings.Load(Me.LongSectionViewItemDisplaySettings)
        Return result
    End Function

    ''' <summary>
    ''' Exposed under a different name so the interface member does not clash with the strongly
    ''' typed Clone above.
    ''' </summary>
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        ' Any item that is not a DefaultReportSettings, including Nothing, leaves this object
        ' unchanged without an error.
        Dim source As DefaultReportSettings = TryCast(item, DefaultReportSettings)
        If source IsNot Nothing Then
            Me.ReportSettings.Load(source.ReportSettings)
            Me.RingViewItemDisplaySettings.Load(source.RingViewItemDisplaySettings)
            Me.PlanViewItemDisplaySettings.Load(source.PlanViewItemDisplaySettings)
            Me.LongSectionViewItemDisplaySettings.Load(source.LongSectionViewItemDisplaySettings)
        End If
    End Sub

    ''' <summary>
    ''' Loads freshly built defaults into the lazily created children.
    ''' </summary>
    Public Shared Function DefaultValue() As DefaultReportSettings
        Dim result As New DefaultReportSettings
        result.ReportSettings.Load(New ReportSettings)
        result.RingViewItemDisplaySettings.Load(RingViewItemDisplaySettings.DefaultValue)
        result.PlanViewItemDisplaySettings.Load(New PlanViewItemDisplaySettings)
        result.LongSectionViewItemDisplaySettings.Load(New LongSectionViewItemDisplaySettings)
        Return result
    End Function

End Class
