' Shows one named property of whatever item a PropertyViewer is bound to as a single bindable
' PropertyValue. The constructor listens to the viewer, and each BoundItem change passes through
' the Instance setter, which moves the change handler from the old item to the new one. Changes
' the item reports for the named property are passed on as PropertyValue changes. Reading
' PropertyValue looks the property up by reflection and joins string arrays into one line.
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI
Imports System.ComponentModel
Imports calmeZo.IO

Public Class PropertyReflector
    Implements INotifyPropertyChanged

    Public Overridable Property Description As String

    ''' <summary>
    ''' A row of the viewer: the property named here is read from the viewer's bound item, which
    ''' the reflector takes up each time the viewer's BoundItem changes.
    ''' </summary>
    Public Sub New(ByVal viewer As PropertyViewer, ByVal propertyName As String, ByVal description As String)
        _propertyViewer = viewer
        _propertyName = propertyName
        Me.Description = description
        If viewer IsNot Nothing Then AddHandler viewer.PropertyChanged, AddressOf handleViewerPropertyChanged
    End Sub

    Public ReadOnly Property PropertyValue As Object
        Get
            Return Me.getBoundProperty
        End Get
    End Property

    Protected _propertyName As String

    Private _instance As INotifyPropertyChanged
    Protected Property Instance As INotifyPropertyChanged
        Get
            Return _instance
        End Get
        Set(value As INotifyPropertyChanged)
            ' An equal item returns early, so the handler is never attached a second time to the
            ' same item.
            If _instance IsNot Nothing AndAlso _instance.Equals(value) Then
                Return
            End If

            If _instance IsNot Nothing Then
                RemoveHandler _instance.PropertyChanged, AddressOf handleInstancePropertyChanged
            End If

            _instance = value

            If _instance IsNot Nothing Then
                AddHandler _instance.PropertyChanged, AddressOf handleInstancePropertyChanged

                ' A missing property throws here, after the new item has already been stored and
                ' subscribed.
                If _instance.GetType().GetProperty(_propertyName) Is Nothing Then
                    Throw New Exception(String.Format("Property '{0}' was not found on type '{1}'.", _propertyName, _instance.GetType().Name))
                End If
            End If
        End Set
    End Property

    Private Sub handleInstancePropertyChanged(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
        ' A null or empty PropertyName means every property of the item may have changed, so the
        ' value is refreshed then too.
        If String.IsNullOrEmpty(e.PropertyName) OrElse e.PropertyName.Equals(Me._propertyName) Then
            Me.OnPropertyChanged(NameOf(PropertyValue))
        End If
    End Sub

    Protected _propertyViewer As PropertyViewer
    Protected Overridable Sub handleViewerPropertyChanged(ByVal s As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
        ' PropertyValue is raised even when the setter returned early for an equal item, so the
        ' row still refreshes.
        If e.PropertyName.Equals("BoundItem") Then
            Me.Instance = _propertyViewer.BoundItem
            Me.OnPropertyChanged(NameOf(PropertyValue))
        End If
    End Sub

    Protected Overridable Function getBoundProperty() As Object
        Dim value As Object
        If Instance IsNot Nothing Then

            value = Instance.GetType.GetProperty(Me._propertyName).GetValue(Instance, Nothing)
            ' Each element is trimmed, and the first flag puts a separator before every element
            ' but the first: {" a", "b "} becomes "a, b".
            If TypeOf value Is String() Then 'Arrays
                Dim writer As New System.IO.StringWriter
                Dim strings As String() = DirectCast(value, String())
                Dim str As String
                Dim first As Boolean = True
                For i As Integer = 0 To strings.Length - 1
                    str = strings(i)
                    If Not first Then
                        writer.Write(", ")
                    End If
                    writer.Write(str.Trim)

                    first = False
                Next
                Return writer.ToString
            Else
                Return value
            End If
        Else
            ' With no bound item the row shows an empty string rather than Nothing.
            Return String.Empty
        End If
    End Function

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

End Class
