' Holds the metadata for one file (name, owner, full path and three timestamps) and reports each
' change through INotifyPropertyChanged so that bound listeners can refresh. Every setter compares
' the new value with the stored one and raises PropertyChanged with the property's name only when
' they differ, so assigning an equal value is silent. CopyDates brings three dates over from
' another header through those same setters.
Imports System.ComponentModel

Public Class BreakFileHeader
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This method is public, so outside code can raise the event for any name; the PI_ constants
    ''' hold the same strings that NameOf produces here.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Only the three dates are copied; name, owner and path stay as they are. A Nothing argument
    ''' throws, and events fire only for dates that actually differ.
    ''' </summary>
    Public Sub CopyDates(ByVal other As BreakFileHeader)
        Me.LastModified = other.LastModified

        Me.CreatedDate = other.CreatedDate

        Me.LastOpened = other.LastOpened

    End Sub

    ''' <summary>
    ''' Strings start as Nothing and dates as the default Date value.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Values are assigned through the properties, but no handler can be attached yet, so the
    ''' events raised here reach no one.
    ''' </summary>
    Public Sub New(fileName As String, owner As String, lastModified As Date, createdDate As Date, lastOpened As Date, fullPath As String)
        Me.FileName = fileName
        Me.Owner = owner
        Me.LastModified = lastModified
        Me.CreatedDate = createdDate
        Me.LastOpened = lastOpened
        Me.FullPath = fullPath
    End Sub

    Private pFileName As String

    Public Const PI_FILE_NAME = "FileName"
    Public Property FileName As String
        Get
            Return pFileName
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side and compares
            ' case-sensitively, so changing "a.txt" to "A.txt" raises the event, and so does
            ' Nothing to "".
            If Not String.Equals(Me.pFileName, value) Then
                pFileName = value
                OnPropertyChanged(NameOf(FileName))
            End If
        End Set
    End Property

    Private pOwner As String

    Public Const PI_OWNER As String = "Owner"
    Public Property Owner As String
        Get
            Return pOwner
        End Get
        Set(ByVal value As String)
            If Not String.Equals(Me.pOwner, value) Then
                pOwner = value
                OnPropertyChanged(NameOf(Owner))
            End If
        End Set
    End Property

    Private pLastModified As Date
    Public Const PI_LAST_MODIFIED As String = "LastModified"
    Public Property LastModified As Date
        Get
            Return pLastModified
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only, so a value with the same ticks but a different Kind
            ' raises no event and the old Kind is kept.
            If Not Date.Equals(Me.pLastModified, value) Then
                pLastModified = value
                OnPropertyChanged(NameOf(LastModified))
            End If
        End Set
    End Property
    Private pLastOpened As Date
    Public Const PI_LAST_OPENED As String = "LastOpened"
    Public Property LastOpened As Date
        Get
            Return pLastOpened
        End Get
        Set(ByVal value As Date)
            If Not Date.Equals(Me.pLastOpened, value) Then
                pLastOpened = value
                OnPropertyChanged(NameOf(LastOpened))
            End If
        End Set
    End Property
    Private pCreatedDate As Date
    Public Const PI_CREATED_DATE As String = "CreatedDate"
    Public Property CreatedDate As Date
        Get
            Return pCreatedDate
        End Get
        Set(ByVal value As Date)
            If Not Date.Equals(Me.pCreatedDate, value) Then
                pCreatedDate = value
                OnPropertyChanged(NameOf(CreatedDate))
            End If
        End Set
    End Property
    Private pFullPath As String
    Public Const PI_FULL_PATH As String = "FullPath"

    Public Property FullPath As String
        Get
            Return pFullPath
        End Get
        Set(ByVal value As String)
            If Not String.Equals(pFullPath, value) Then
                pFullPath = value
                OnPropertyChanged(NameOf(FullPath))
            End If
        End Set
    End Property
End Class
