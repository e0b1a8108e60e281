''' <summary>
''' Holds the name, creator, creation date and removal date shared by controllers, and reports each
''' change through INotifyPropertyChanged. Each setter returns early when the new value equals the
''' stored one. Otherwise it stores the value and raises PropertyChanged with the matching PI_
''' constant as the property name, so listeners can match on those constants. Subclasses must supply
''' IsEmpty.
''' </summary>
Public MustInherit Class AbstractBaseController
    Implements ComponentModel.INotifyPropertyChanged

    Protected _name As String
    Public Const PI_NAME As String = "Name"
    Protected _creator As String
    Public Const PI_CREATOR As String = "Creator"
    Protected _createdDate As Date?
    Public Const PI_CREATED_DATE As String = "CreatedDate"
    Protected _removedDate As Date?
    Public Const PI_REMOVED_DATE As String = "RemovedDate"

    Public Event PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public MustOverride ReadOnly Property IsEmpty As Boolean

    ''' <summary>
    ''' Public, so derived classes can raise the event for their own properties using their own PI_
    ''' constants.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(str))
    End Sub


    Public Property Name As String
        Get
            Return _name
        End Get

        Set(value As String)
            ' VB string = treats Nothing and an empty string as equal, so replacing one with the
            ' other raises no event.
            If value = _name Then
                Exit Property
            End If
            _name = value
            OnPropertyChanged(PI_NAME)
        End Set
    End Property

    Public Property Creator As String
        Get
            Return _creator
        End Get

        Set(value As String)
            If value = _creator Then
                Exit Property
            End If
            _creator = value
            OnPropertyChanged(PI_CREATOR)
        End Set
    End Property

    Public Property CreatedDate As Date?
        Get
            Return _createdDate
        End Get

        Set(value As Date?)
            ' Comparing two nullable dates gives Nothing when either side is Nothing, and If
            ' treats that as false, so assigning Nothing over Nothing still raises
            ' PropertyChanged.
            If value = _createdDate Then
                Exit Property
            End If
            _createdDate = value
            OnPropertyChanged(PI_CREATED_DATE)
        End Set
    End Property

    Public Property RemovedDate As Date?
        Get
            Return _removedDate
        End Get

        Set(value As Date?)
            If value = _removedDate Then
                Exit Property
            End If
            _removedDate = value
            OnPropertyChanged(PI_REMOVED_DATE)
        End Set
    End Property

End Class
