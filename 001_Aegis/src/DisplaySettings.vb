' Holds two display-settings objects, one for the hole marker and one for pivot points, that tell
' listeners through PropertyChanged when a value actually changes and that can be copied into each
' other or cloned through IBindableObject. Property setters compare the old and new values and
' raise the event only when they differ. Load assigns values from another instance of the same
' class, and Clone builds an independent copy. For pivot points, the name formats live in a plain
' list that an observable collection mirrors only after UpdateCollections is called, and changes
' inside that collection's elements are reported under one property name.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Serialization
Imports UUBase.Common.Core.Classes

''' <summary>
''' Class containing settings for displaying the hole marker.
''' </summary>
Public Class HoleMarkerDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject


    ''' <summary>
    ''' Same text the MarkerType setter raises, so listeners can compare a reported property name
    ''' against it.
    ''' </summary>
    Public Const PI_MARKER_TYPE As String = "MarkerType"
    Private vmarkertype As SettingsEnumerations.HoleMarkerType

    ''' <summary>
    ''' Markerr type to display.
    ''' </summary>
    Public Property MarkerType As SettingsEnumerations.HoleMarkerType
        Get
            Return vmarkertype
        End Get
        Set(ByVal value As SettingsEnumerations.HoleMarkerType)
            ' Equal values fall through, so assigning the current type raises no event.
            If value <> vmarkertype Then
                vmarkertype = value
                OnPropertyChanged("MarkerType")
            End If
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub Load(ByVal item As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
        ' Anything other than a HoleMarkerDisplaySettings, including Nothing, makes Load do
        ' nothing.
        Dim hsettings As HoleMarkerDisplaySettings = TryCast(item, HoleMarkerDisplaySettings)
        If hsettings Is Nothing Then Exit Sub

        ' Assigns through the property, so listeners hear about MarkerType only when the source's
        ' type differs from this one's.
        Me.MarkerType = hsettings.MarkerType
    End Sub

    Public Function Clone() As HoleMarkerDisplaySettings
        ' The new instance has no listeners yet, so the Load call copies the type without anyone
        ' being notified.
        Dim hsettings As New HoleMarkerDisplaySettings
        hsettings.Load(Me)
        Return hsettings
    End Function

    ''' <summary>
    ''' Interface callers get the same copy as the typed Clone.
    ''' </summary>
    Public Function CloneBindableObject() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
        Return Clone()
    End Function
End Class

Public Class PivotPointDisplaySettings
    Implements IBindableObject

    ''' <summary>
    ''' Settings with pivot points hidden and no name formats.
    ''' </summary>
    Public Sub New()
        Me.New(False)
    End Sub

    ''' <summary>
    ''' Settings with pivot points shown or hidden, numeric automatic names and no name formats.
    ''' </summary>
    Public Sub New(showPivotPoints As Boolean)
        ' The remaining fields keep their defaults: Color.Empty, Numeric sequence, no reversal,
        ' and automatic names hidden.
        vShowPivotPoints = showPivotPoints
        vnametextformats = New List(Of PivotNameFormatSettings)
        ' Starts empty with no element handler attached; it stays that way until UpdateCollections
        ' runs.
        NameTextFormatCollection = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PivotNameFormatSettings)
    End Sub


    'Enumerate
    Public Enum PivotNameSequence
        <LocalizableDescription("str_Numeric")>
        Numeric = 0
        <LocalizableDescription("str_Alphabetical")>
        Alphabet = 1
    End Enum

    ''' <summary>
    ''' Include this property!
    ''' </summary>
    Public Const PI_SHOW_PIVOT_POINTS = NameOf(ShowPivotPoints)

    Private vShowPivotPoints As Boolean

    ''' <summary>
    ''' Set whether to show the pivot point.
    ''' </summary>
    Public Property ShowPivotPoints() As Boolean
        Get
            Return vShowPivotPoints
        End Get
        Set(ByVal value As Boolean)
            SetProperty(vShowPivotPoints, value, NameOf(ShowPivotPoints))
        End Set
    End Property

    ''' <summary>
    ''' Set the color of the pivot point.
    ''' </summary>
    Private vPivotPointColor As System.Drawing.Color

    Public Property PivotPointColor() As System.Drawing.Color
        Get
            Return vPivotPointColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            SetProperty(vPivotPointColor, value, NameOf(PivotPointColor))
        End Set
    End Property


    ''' <summary>
    ''' Include this property!
    ''' </summary>
    Public Const PI_SHOW_PIVOT_AUTOMATIC_NAME = NameOf(ShowPivotAutomaticName)

    Private vshowpivotautomaticname As Boolean


    ''' <summary>
    ''' Set to show the automatically generated pivot name.
    ''' </summary>
    Public Property ShowPivotAutomaticName() As Boolean
        Get
            Return vshowpivotautomaticname
        End Get
        Set(ByVal value As Boolean)
            SetProperty(vshowpivotautomaticname, value, NameOf(ShowPivotAutomaticName))
        End Set
    End Property

    ''' <summary>
    ''' Include this property!
    ''' </summary>
    Public Const PI_PIVOT_AUTOMATIC_NAME_SEQUENCE = NameOf(PivotAutomaticNameSequence)

    Private vautonamingsequence As PivotNameSequence

    '''<summary>
    ''' Sequence of the automatic pivot name.
    ''' </summary>
    Public Property PivotAutomaticNameSequence() As PivotNameSequence
        Get
            Return vautonamingsequence
        End Get
        Set(ByVal value As PivotNameSequence)
            SetProperty(vautonamingsequence, value, NameOf(PivotAutomaticNameSequence))
        End Set
    End Property

    ''' <summary>
    ''' Include this property!
    ''' </summary>
    Public Const PI_PIVOT_AUTOMATIC_NAME_SEQUENCE_REVERSE = NameOf(PivotAutomaticNameSequenceReverse)

    Private vautonamingsequencereverse As Boolean

    ''' <summary>
    ''' Direction of the naming.
    ''' </summary>
    Public Property PivotAutomaticNameSequenceReverse() As Boolean
        Get
            Return vautonamingsequencereverse
        End Get
        Set(ByVal value As Boolean)
            SetProperty(vautonamingsequencereverse, value, NameOf(PivotAutomaticNameSequenceReverse))
        End Set
    End Property

    ''' <summary>
    ''' Include this property!
    ''' </summary>

    Private Const PI_NAME_TEXT_FORMAT = "NameTextFormats"

    ''' <summary>
    ''' Editing this list through NameTextFormats raises nothing; listeners hear about list changes
    ''' only once UpdateCollections is called.
    ''' </summary>
    Private vnametextformats As List(Of PivotNameFormatSettings)
    ''' <summary>
    ''' Collection of name text format.
    ''' </summary>
    Public ReadOnly Property NameTextFormats As List(Of PivotNameFormatSettings)
        Get
            Return vnametextformats
        End Get
    End Property


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' Example: if ShowPivotPoints is already True, setting True again makes Object.Equals true, so
    ''' False is returned with no event. Setting False stores the value, raises "ShowPivotPoints"
    ''' and returns True. Object.Equals also compares Color values by value rather than by
    ''' reference.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, ByVal value As T, <CallerMemberName> Optional ByVal propertyName As String = Nothing) As Boolean
        If Object.Equals(storage, value) Then
            Return False
        End If
        storage = value
        OnPropertyChanged(propertyName)
        Return True
    End Function

    Protected Sub OnPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    Private NameTextFormatCollection As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PivotNameFormatSettings)

    Public Sub UpdateCollections()
        ' Removing the handler before adding it keeps at most one subscription, however often this
        ' runs. RemoveHandler on a handler that is not attached does nothing, so the first call is
        ' fine.
        RemoveHandler NameTextFormatCollection.ElementPropertyChanged, AddressOf NameTextFormatCollection_ElementPropertyChanged
        NameTextFormatCollection.Clear()
        ' The collection reflects the list only as it stood at this moment; later list edits need
        ' another call.
        NameTextFormatCollection.AddRange(vnametextformats)
        AddHandler NameTextFormatCollection.ElementPropertyChanged, AddressOf NameTextFormatCollection_ElementPropertyChanged

        ' Raises one notification under the list's name after the refill.
        OnPropertyChanged(PI_NAME_TEXT_FORMAT)
    End Sub

    Private Sub NameTextFormatCollection_ElementPropertyChanged(sender As Object, e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PivotNameFormatSettings).ElementPropertyChangedEventArgs)
        ' Any property change inside any element is reported as a change of NameTextFormats as a
        ' whole.
        OnPropertyChanged(PI_NAME_TEXT_FORMAT)
    End Sub

    Public Overridable Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load
        Dim bitem = TryCast(item, PivotPointDisplaySettings)
        ' Loading from itself must stop here, because otherwise the Clear below would empty the
        ' very list that AddRange then reads from, and every format would be lost.
        If bitem Is Nothing OrElse item Is Me Then Exit Sub

        ' Fields are written directly, so Load raises no PropertyChanged and does not refresh the
        ' observable collection; callers that need either must call UpdateCollections afterwards.
        Me.vShowPivotPoints = bitem.ShowPivotPoints
        Me.vPivotPointColor = bitem.PivotPointColor
        Me.vshowpivotautomaticname = bitem.ShowPivotAutomaticName
        Me.vautonamingsequence = bitem.PivotAutomaticNameSequence
        Me.vautonamingsequencereverse = bitem.PivotAutomaticNameSequenceReverse

        Me.NameTextFormats.Clear()
        ' Adds the source's elements as they are rather than calling Clone on them, unlike Clone
        ' below.
        Me.NameTextFormats.AddRange(bitem.NameTextFormats)
    End Sub

    Public Overridable Function Clone() As IBindableObject Implements IBindableObject.Clone
        ' MemberwiseClone copies references, so the listeners, the collection and the list are
        ' replaced next to keep the clone from sharing the source's.
        Dim p As PivotPointDisplaySettings = MemberwiseClone()
        p.PropertyChangedEvent = Nothing
        ' The fresh collection has no element handler until UpdateCollections is called on the
        ' clone.
        p.NameTextFormatCollection = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PivotNameFormatSettings)
        p.vnametextformats = New List(Of PivotNameFormatSettings)
        ' ShowPivotAutomaticName is not reassigned here and keeps the value MemberwiseClone
        ' copied.
        p.vShowPivotPoints = Me.ShowPivotPoints
        p.vPivotPointColor = Me.PivotPointColor
        p.vautonamingsequence = Me.PivotAutomaticNameSequence
        p.vautonamingsequencereverse = Me.PivotAutomaticNameSequenceReverse
        p.NameTextFormats.Clear()
        ' Each format is cloned, so editing a format on the copy leaves the source's format
        ' untouched.
        For Each fmt In Me.NameTextFormats
            p.NameTextFormats.Add(fmt.Clone)
        Next
        Return p
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        ' Object.Equals is reference equality here, so comparing an instance with itself returns
        ' True at once.
        If MyBase.Equals(obj) Then Return True
        Dim item = TryCast(obj, PivotPointDisplaySettings)
        If item Is Nothing Then Return False
        ' Color equality with = also compares how a color was created, so Color.Red and
        ' Color.FromArgb(255, 0, 0) count as different.
        If Not item.ShowPivotPoints = Me.ShowPivotPoints OrElse
            Not item.PivotPointColor = Me.PivotPointColor OrElse
            Not item.ShowPivotAutomaticName = Me.ShowPivotAutomaticName OrElse
            Not item.PivotAutomaticNameSequence = Me.PivotAutomaticNameSequence OrElse
            Not item.PivotAutomaticNameSequenceReverse = Me.PivotAutomaticNameSequenceReverse Then Return False

        ' Formats must match in count and order, with each pair compared by the element's own
        ' Equals; the same formats in a different order make the settings unequal.
        Return Enumerable.SequenceEqual(item.NameTextFormats, Me.NameTextFormats)

    End Function
End Class
