' Holds a path's editable properties for a properties form and raises PropertyChanged so bound
' controls refresh. The constructor keeps the passed asset as the reference copy and sends every
' edit from the name, visibility and color setters to a clone of it, so the caller's object is not
' changed by those setters. Revert copies name, visibility, color, report style and tags from the
' reference back onto the clone. ApplyUnAppliedChanges is the step that pushes the form's report
' style onto the clone.
Imports System.ComponentModel
Imports Aegis.SharedProperyConstants
Imports UUBase.Common.ObjectStyles

Namespace Forms.Properties_Forms
Public Class PolylinePropertiesViewModel
    Implements INotifyPropertyChanged
    Private ReadOnly _edited As AegisPath
    Private ReadOnly _unedited As AegisPath
    Private ReadOnly _pointIsInReport As Boolean

    Public Sub New(p_asset As AegisPath, pointIsInReport As Boolean)
        ' The passed asset is kept only for reading and reverting, while the clone made on the
        ' next line is the one every setter writes to.
        _unedited = p_asset
        _edited = p_asset.Clone()
        _pointIsInReport = pointIsInReport
        ' The name field starts from the path's Id, so setting PolylineName to that same Id raises
        ' no event and writes nothing.
        _polylineName = p_asset.Id
        _polylineVisibility = p_asset.Visible
        _designColor = p_asset.color
        _sourceFileString = p_asset.SourceFile
        _importDateString = p_asset.ImportDate.ToString()
    End Sub

    Private _polylineName As String
    Public Const PiPolylineName As String = "PolylineName"
    Public Property PolylineName As String
        Get
            Return _polylineName
        End Get
        Set
            ' Setting Nothing over a name stores and announces Nothing, but the clone keeps its
            ' previous Id because of the IsNot Nothing check.
            If Not String.Equals(_polylineName, Value) Then
                _polylineName = Value
                If _polylineName IsNot Nothing Then _edited.Id = _polylineName
                Onpropertychanged(NameOf(PolylineName))
            End If
        End Set
    End Property

    Private _polylineVisibility As Boolean
    Public Const PiVisible As String = "Visible"
    Public Property Visible As Boolean
        Get
            Return _polylineVisibility
        End Get
        Set
            ' Only a real change reaches the clone and raises an event, so binding the current
            ' value back causes no loop.
            If _polylineVisibility <> Value Then
                _polylineVisibility = Value
                If _edited IsNot Nothing Then _edited.Visible = _polylineVisibility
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
                ' Reads back through the property getter, which returns the field assigned just
                ' above.
                If _edited IsNot Nothing Then _edited.color = DesignColor
                Onpropertychanged(NameOf(DesignColor))
            End If

        End Set
    End Property


    'Though we show the Descriptive Tags in the Advanced tab, we're going to send the tags directly to the edited asset.
    Public ReadOnly Property DescriptiveTags As List(Of String)
        Get
            ' Reads the tags straight from the clone, with no field of its own here and no
            ' PropertyChanged when the tags change.
            Return _edited.DescriptiveTags
        End Get
    End Property

    Private _reportStyle As LineStyle2
    Public Const PiReportStyle As String = "ReportStyle"
    Public ReadOnly Property ReportStyle As LineStyle2
        Get
            Return _reportStyle
        End Get
    End Property

    Private _polylineLength As Double
    Public Const PiLength As String = "Length"
    Public ReadOnly Property Length As Double
        Get
            Return _polylineLength
        End Get
    End Property

    Private _polylineLengthString As String
    Public Const PiLengthString As String = "LengthString"
    Public ReadOnly Property LengthString As String
        Get
            Return _polylineLengthString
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

    Private _pointCountString As String
    Public Const PiPointCount As String = "PointCount"
    Public ReadOnly Property PointCount As String
        Get
            Return _pointCountString
        End Get
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(propertyStr As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyStr))
    End Sub

    ''' <summary>
    ''' Writes only to the clone, so the reference asset stays as it was passed in.
    ''' </summary>
    Public Sub Revert()
        'Set the work asset back to the pristine asset.
        _edited.Id = _unedited.Id
        _edited.Visible = _unedited.Visible
        _edited.color = _unedited.color
        _edited.ReportStyle = _unedited.ReportStyle
        ' ToList builds a new list, so the clone does not share the reference asset's tag list and
        ' later tag edits on the clone do not reach it.
        _edited.DescriptiveTags = _unedited.DescriptiveTags.ToList
    End Sub

    ''' <summary>
    ''' The report style is not pushed by any setter; it reaches the clone only when this is called.
    ''' </summary>
    Public Sub ApplyUnAppliedChanges()
        _edited.ReportStyle = ReportStyle
    End Sub
End Class
End Namespace
