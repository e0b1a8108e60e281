Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' The defaults a new project and a new ring set start from, and the default report settings:
''' kept in the user settings file, edited in the options, backed up and restored with them.
''' </summary>
Public Class AllDefaultSettings
    Implements INotifyPropertyChanged
    Implements IBindableObject

    ''' <summary>
    ''' Each PI_ constant is the name sent with PropertyChanged and matches its property's name, so
    ''' bindings on that property see the change.
    ''' </summary>
    Public Const PI_RINGSET As String = "Ringset"
    Private _ringset As RingSetDisplaySettings
    Public Property Ringset As RingSetDisplaySettings
        Get
            ' Created on first read, so the getter never returns Nothing; a setter given Nothing
            ' only clears the field until the next read.
            If _ringset Is Nothing Then _ringset = RingSetDisplaySettings.DefaultValue()
            Return _ringset
        End Get
        Set(value As RingSetDisplaySettings)
            ' Compares references, so assigning the same instance raises no event, while an equal
            ' but distinct object does.
            If value IsNot _ringset Then
                _ringset = value
                OnPropertyChanged(PI_RINGSET)
            End If
        End Set
    End Property

    Public Const PI_PROJECT As String = "Project"
    Private _project As ProjectDisplaySettings
    Public Property Project As ProjectDisplaySettings
        Get
            If _project Is Nothing Then _project = ProjectDisplaySettings.DefaultValue()
            Return _project
        End Get
        Set(value As ProjectDisplaySettings)
            If value IsNot _project Then
                _project = value
                OnPropertyChanged(PI_PROJECT)
            End If
        End Set
    End Property

    Public Const PI_REPORTS As String = "Reports"
    Private _reports As DefaultReportSettings
    Public Property Reports As DefaultReportSettings
        Get
            If _reports Is Nothing Then _reports = DefaultReportSettings.DefaultValue()
            Return _reports
        End Get
        Set(value As DefaultReportSettings)
            If value IsNot _reports Then
                _reports = value
                OnPropertyChanged(PI_REPORTS)
            End If
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The clone starts with its own default sections, and Load then loads the source's sections
    ''' into them rather than assigning the source's objects.
    ''' </summary>
    Public Function Clone() As AllDefaultSettings
        Dim result As New AllDefaultSettings
        result.Load(Me)
        Return result
    End Function

    ''' <summary>
    ''' Serves IBindableObject.Clone, typed as the interface.
    ''' </summary>
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    ''' <summary>
    ''' Does nothing when item is Nothing or not AllDefaultSettings; a section the source lacks
    ''' keeps its values.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim source As AllDefaultSettings = TryCast(item, AllDefaultSettings)
        If source Is Nothing Then Return
        ' Reads the source's fields, not its properties, so a section the source never created is
        ' not made from defaults just to be loaded; Me's properties create its own section first
        ' when needed.
        If source._ringset IsNot Nothing Then Me.Ringset.Load(source._ringset)
        If source._project IsNot Nothing Then Me.Project.Load(source._project)
        If source._reports IsNot Nothing Then Me.Reports.Load(source._reports)
    End Sub

    ''' <summary>
    ''' Sets every section explicitly; the setters raise PropertyChanged, though a new object has no
    ''' listeners yet.
    ''' </summary>
    Public Shared Function DefaultValue() As AllDefaultSettings
        Return New AllDefaultSettings With {
            .Ringset = RingSetDisplaySettings.DefaultValue(),
            .Project = ProjectDisplaySettings.DefaultValue(),
            .Reports = DefaultReportSettings.DefaultValue()
        }
    End Function

End Class
