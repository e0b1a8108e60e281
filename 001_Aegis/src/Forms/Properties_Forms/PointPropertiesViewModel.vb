Imports System.ComponentModel
Imports Aegis.SharedProperyConstants
Imports calmeZo.Aegis.UI
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

Namespace Forms.Properties_Forms
''' <summary>
''' Edits go to the asset passed in. A clone keeps it as it was, so PointHasChanged can compare
''' against it and Revert can copy from it.
''' </summary>
Public Class PointPropertiesViewModel
    Implements INotifyPropertyChanged
    Private ReadOnly _edited As Assets.PointAsset
    Private ReadOnly _unedited As Assets.PointAsset
    Private ReadOnly _pointIsInReport As Boolean


    ''' <summary>
    ''' This clones with AClone(True). The one-argument constructor calls AClone with no argument
    ''' and never marks the point as in a report.
    ''' </summary>
    Public Sub New(p_asset As Assets.PointAsset, pointIsInReport As Boolean)
        _edited = p_asset
        _unedited = p_asset.AClone(True)
        _pointIsInReport = pointIsInReport
        ReadAsset(p_asset)
    End Sub

    'This constructor is really just for the project tree use case. We can all the PointAssets tags as one property using the descriptive tag. There's only so many ways we can
    'store metadata and we want to expose as few ways as necessary (preferably just one way) to the user.
    Sub New(p_asset As Assets.PointAsset)
        _edited = p_asset
        _unedited = p_asset.AClone
        _pointIsInReport = False
        ReadAsset(p_asset)
    End Sub

    ''' <summary>The form starts from the asset's values; its report style is edited in a copy.</summary>
    Private Sub ReadAsset(p_asset As Assets.PointAsset)
        _pointName = p_asset.Name
        _pointVisibility = p_asset.Visible
        _designColor = p_asset.Color
        _x = p_asset.PointX
        _y = p_asset.PointY
        _z = p_asset.PointZ
        _xString = _x.ToString()
        _yString = _y.ToString()
        _zString = _z.ToString()
        _importDateString = p_asset.ImportDate.ToString()
        _sourceFileString = p_asset.SourceFile
        _reportStyle = p_asset.ReportDisplayStyle.Clone()
    End Sub

    Private _pointName As String
    ''' <summary>
    ''' The Pi constants must equal the property names, because change events carry NameOf of the
    ''' property.
    ''' </summary>
    Public Const PiPointName As String = "PointName"
    Public Property PointName As String
        Get
            Return _pointName
        End Get
        Set
            If Not String.Equals(_pointName, Value) Then
                _pointName = Value
                ' Nothing is stored and announced here but not pushed, so the asset keeps its
                ' previous name.
                If _pointName IsNot Nothing Then _edited.Name = _pointName
                Onpropertychanged(NameOf(PointName))
            End If
        End Set
    End Property

    Private _pointVisibility As Boolean
    Public Const PiVisible As String = "Visible"
    Public Property Visible As Boolean
        Get
            Return _pointVisibility
        End Get
        Set
            ' The field starts at the asset's value, so setting that value raises no event and
            ' leaves the asset unchanged.
            If _pointVisibility <> Value Then
                _pointVisibility = Value
                If _edited IsNot Nothing Then _edited.Visible = _pointVisibility
                Onpropertychanged(NameOf(Visible))
            End If

        End Set
    End Property

    Private _designColor As Color
    Public Const PiColor As String = "DesignColor"
    Public Property DesignColor As Color
        Get
            Return _designColor
        End Get
        Set
            If _designColor <> Value Then
                _designColor = Value
                If _edited IsNot Nothing Then _edited.Color = DesignColor
                Onpropertychanged(NameOf(DesignColor))
            End If

        End Set
    End Property

    'Though we show the Descriptive Tags in the Advanced tab, we're going to send the tags directly to the edited asset.
    Public ReadOnly Property DescriptiveTags As List(Of String)
        Get
            ' This is the asset's own list. Changes made through it go straight to the asset and
            ' raise no PropertyChanged.
            Return _edited.DescriptiveTags
        End Get
    End Property

    Private _xString As String
    Public ReadOnly Property XString As String
        Get
            Return _xString
        End Get
    End Property

    Private _yString As String
    Public ReadOnly Property YString As String
        Get
            Return _yString
        End Get
    End Property

    Private _zString As String
    Public ReadOnly Property ZString As String
        Get
            Return _zString
        End Get
    End Property

    Private _x As Double
    Public Const PiX As String = "X"
    Public ReadOnly Property X As Double
        Get
            Return _x
        End Get
    End Property

    Private _y As Double
    Public Const PiY As String = "Y"
    Public ReadOnly Property Y As Double
        Get
            Return _y
        End Get
    End Property

    Private _z As Double
    Public Const PiZ As String = "Z"
    Public ReadOnly Property Z As Double
        Get
            Return _z
        End Get
    End Property

    Private _importDateString As String
    Public Const PiImportDate As String = "ImportDate"
    Public ReadOnly Property ImportDate As String
        Get
            Return _importDateString
        End Get
    End Property

    Private _sourceFileString As String
    Public Const PiSourceFile As String = "SourceFile"
    Public ReadOnly Property SourceFile As String
        Get
            Return _sourceFileString
        End Get
    End Property

    Private _reportStyle As PointStyle
    Public Const PiReportStyle As String = "ReportStyle"
    'Make sure the property is visible for bind validation.

    Public ReadOnly Property ReportStyle As PointStyle
        Get
            Return _reportStyle
        End Get
    End Property


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(propertyStr As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyStr))
    End Sub

    Public Function PointHasChanged() As Boolean
        'Applying any pending changes.
        ApplyUnAppliedChanges()
        ' Whether this reports a change depends on how PointAsset defines Equals.
        Return Not Object.Equals(_edited, _unedited)
    End Function

    Public Sub Revert()
        'Set the work asset back to the pristine asset.
        _edited.Name = _unedited.Name
        _edited.Visible = _unedited.Visible
        _edited.Color = _unedited.Color
        ' Load copies into the asset's existing style object rather than replacing it.
        _edited.ReportDisplayStyle.Load(_unedited.ReportDisplayStyle)
        ' A new list keeps the asset from sharing the clone's tag list.
        _edited.DescriptiveTags = New List(Of String)(_unedited.DescriptiveTags)
        'No need to run ApplyUnAppliedChanges.
    End Sub

    Public Sub ApplyUnAppliedChanges()
        _edited.ReportDisplayStyle.Load(ReportStyle)
    End Sub
End Class
End Namespace
