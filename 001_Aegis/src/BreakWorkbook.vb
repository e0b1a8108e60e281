' Holds a workbook's controllers in two observable collections, active and removed, and tracks
' whether the workbook has unsaved changes. Adding, removing or deleting a controller, changing
' the workbook info, or a property change from a controller that was added sets isDirty, which
' raises DirtyChanged and PropertyChanged. Removing a non-empty controller moves it into the
' removed collection. That collection's CollectionChanged handler drops the oldest entry once it
' passes 1000 and forwards every change. IsDirtyAndNotNew combines the dirty flag with the file
' header dates and controller emptiness.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel

Public Class BreakWorkbook
    Implements INotifyPropertyChanged

    Public Sub New()
        _Controllers = New ObservableCollection(Of AbstractBaseController)()
        _removedControllers = New ObservableCollection(Of AbstractBaseController)()
    End Sub

    ''' <summary>A workbook with its comments, its user and its tab layout, as a saved workbook kept them.</summary>
    Public Sub New(workbookComments As String, currentUser As String, tabLayoutDefinition As String)
        ' Me.New() runs first so both collections exist. Setting WorkbookInfo through its property
        ' marks a workbook built with non-empty comments as dirty from the start.
        Me.New()
        Me.WorkbookInfo = workbookComments
        Me.CurrentUser = currentUser
        Me.TabLayoutDefinition = tabLayoutDefinition
    End Sub
    Private _Controllers As ObservableCollection(Of AbstractBaseController)

    ''' <summary>
    ''' All existing controllers
    ''' </summary>
    ''' <returns></returns>
    Public Property Controllers As ObservableCollection(Of AbstractBaseController)
        Get
            Return _Controllers
        End Get
        Set(value As ObservableCollection(Of AbstractBaseController))
            ' Only the reference is swapped: no PropertyChanged is raised, and controllers in the
            ' new collection get no property-change handler until they pass through AddController.
            If _Controllers IsNot value Then
                _Controllers = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Removed Controllers. Limited to 1000 with FIFO
    ''' </summary>
    ''' <returns></returns>
    Public Property RemovedControllers As ObservableCollection(Of AbstractBaseController)
        Get
            Return _removedControllers
        End Get
        Set(value As ObservableCollection(Of AbstractBaseController))
            ' Because _removedControllers is WithEvents, this assignment moves the Handles
            ' subscription to the new collection, so the 1000-entry trim follows it.
            If _removedControllers IsNot value Then
                _removedControllers = value
            End If
        End Set
    End Property
    Private WithEvents _removedControllers As ObservableCollection(Of AbstractBaseController)

    Protected _workbookInfo As String
    Public Const PI_WORKBOOK_INFO As String = "WorkbookInfo"
    Public Property WorkbookInfo As String
        Get
            Return _workbookInfo
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them
            ' neither dirties nor notifies.
            If _workbookInfo <> value Then
                _workbookInfo = value
                isDirty = True
                OnPropertyChanged(PI_WORKBOOK_INFO)
            End If
        End Set
    End Property

    Protected _CurrentUser As String
    Public Const PI_CURRENT_USER As String = "CurrentUser"
    Public Property CurrentUser As String
        Get
            Return _CurrentUser
        End Get
        Set(value As String)
            ' A user change is announced but does not make the workbook dirty.
            If _CurrentUser <> value Then
                _CurrentUser = value
                OnPropertyChanged(PI_CURRENT_USER)
            End If

        End Set
    End Property
    Private _CurrentWorkbookHeader As BreakFileHeader
    Public Const PI_CURRENT_WORKBOOK_FILE_HEADER As String = "CurrentWorkbookFileHeader"
    Public Property CurrentWorkbookFileHeader As BreakFileHeader
        Get
            Return _CurrentWorkbookHeader
        End Get
        Set(value As BreakFileHeader)
            ' The old header is unhooked before replacement so its later changes stop being
            ' relayed. Reassigning the same header still leaves exactly one subscription, and
            ' PropertyChanged is raised on every assignment.
            If _CurrentWorkbookHeader IsNot Nothing Then
                RemoveHandler _CurrentWorkbookHeader.PropertyChanged, AddressOf CurrentWorkbookFileHeaderChanged
            End If
            _CurrentWorkbookHeader = value

            If (_CurrentWorkbookHeader IsNot Nothing) Then
                AddHandler _CurrentWorkbookHeader.PropertyChanged, AddressOf CurrentWorkbookFileHeaderChanged
            End If
            OnPropertyChanged(PI_CURRENT_WORKBOOK_FILE_HEADER)
        End Set
    End Property
    Public Property TabLayoutDefinition As String

    Private _isDirty As Boolean
    Public Const PI_IS_DIRTY As String = "isDirty"
    Public Property isDirty As Boolean
        Get
            Return _isDirty
        End Get
        Set(value As Boolean)
            ' The early return keeps DirtyChanged from firing when the flag is set to its current
            ' value.
            If value = _isDirty Then Return
            _isDirty = value
            RaiseEvent DirtyChanged(Me, New EventArgs)
            OnPropertyChanged(PI_IS_DIRTY)
        End Set
    End Property

    ''' <summary>
    ''' Builds a new list on each read, with active names first and then removed ones. Duplicates
    ''' are kept.
    ''' </summary>
    Public ReadOnly Property ControllerNames As List(Of String)
        Get
            Dim ret As New List(Of String)
            For Each controller As AbstractBaseController In Controllers
                ret.Add(controller.Name)
            Next
            For Each removedController As AbstractBaseController In RemovedControllers
                ret.Add(removedController.Name)
            Next
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Only active controllers are checked, so an empty Controllers collection gives True.
    ''' </summary>
    Public ReadOnly Property AllControllersEmpty As Boolean
        Get
            For Each controller In Controllers
                If Not controller.IsEmpty Then
                    'if any controller not empty
                    Return False
                End If
            Next
            Return True
        End Get
    End Property

    '<summary>
    'Is this workbook dirty because a controller or file header was modified?
    'the workkbook should not be dirty yet when it was just created.
    '</summary>
    Function IsDirtyAndNotNew() As Boolean
        Dim isNew As Boolean

        ' Needs CurrentWorkbookFileHeader to be set. A header whose LastModified equals
        ' CreatedDate counts as new. A new workbook whose controllers are all empty returns False
        ' even when _isDirty is True; otherwise the flag is returned.
        isNew = CurrentWorkbookFileHeader.CreatedDate = CurrentWorkbookFileHeader.LastModified
        If AllControllersEmpty Then
            If (Not isNew) Then
                Return _isDirty
            End If
        Else
            Return _isDirty
        End If
        Return False
    End Function

    Function NumberOfControlsOfType(Of T)() As Integer
        ' Counts active controllers only.
        Return GetControllerOfType(Of T)(False).Count
    End Function

    Sub AddController(controller As AbstractBaseController)
        If controller IsNot Nothing Then
            If Not Controllers.Contains(controller) Then
                'Even when restoring from removed mode, if it existed already there is no need to load it again
                Controllers.Add(controller)
            End If


            ' Restoring a removed controller takes it out of the removed list, which raises
            ' RemovedControllersChanged through the handler below.
            If _removedControllers.Contains(controller) Then
                _removedControllers.Remove(controller)
            End If

            ' This sets the property, so DirtyChanged and PropertyChanged are raised for an
            ' added controller when the workbook was clean.
            isDirty = True

            ' Removing before adding leaves a single subscription even if the same controller is
            ' added twice.
            RemoveHandler controller.PropertyChanged, AddressOf controller_Propertychanged
            AddHandler controller.PropertyChanged, AddressOf controller_Propertychanged
        End If

    End Sub

    ''' <summary>
    ''' Only called when importing a new workbook or when a new controller is created
    ''' </summary>
    ''' <param name="controller"></param>
    Sub AddBrandNewController(controller As AbstractBaseController)
        ' Creator comes from CurrentUser at call time, so it is Nothing if no user has been set.
        If controller IsNot Nothing Then
            'only set the created by but not the date
            controller.Creator = _CurrentUser
            AddController(controller)
        End If


    End Sub
    ''' <summary>
    ''' Remove controller from working areas
    ''' </summary>
    ''' <param name="controller"></param>
    Sub RemoveController(controller As AbstractBaseController)
        ' An empty controller is dropped rather than kept among the removed ones, though it still
        ' gets a RemovedDate. Its property-change handler stays attached, so later changes to it
        ' still mark the workbook dirty.
        If Not _removedControllers.Contains(controller) Then
            If Not controller.IsEmpty Then
                _removedControllers.Add(controller)
            End If
        End If
        If Controllers.Contains(controller) Then
            Controllers.Remove(controller)
        End If
        controller.RemovedDate = Date.UtcNow
        isDirty = True
    End Sub

    ''' <summary>
    ''' Unlike RemoveController, this discards the controller from both collections without setting
    ''' RemovedDate.
    ''' </summary>
    Sub DeleteController(controller As AbstractBaseController)

        If Controllers.Contains(controller) Then
            Controllers.Remove(controller)
        End If
        If _removedControllers.Contains(controller) Then
            _removedControllers.Remove(controller)
        End If

        isDirty = True
    End Sub

    Function GetFirstWorkflowController() As BlastDesignWorkflowController
        ' Returns the first active workflow controller, or Nothing when there is none or the
        ' collection is Nothing.
        Return TryCast(_Controllers?.FirstOrDefault(Function(c) TypeOf c Is BlastDesignWorkflowController), BlastDesignWorkflowController)
    End Function

    Public Class RemovedTabEventArgs
        Inherits NotifyCollectionChangedEventArgs

        ''' <summary>
        ''' The base constructor that takes only an action accepts only Reset.
        ''' </summary>
        Sub New(action As NotifyCollectionChangedAction)
            MyBase.New(action)
        End Sub
    End Class
    Private Sub controller_Propertychanged(sender As Object, e As PropertyChangedEventArgs)
        Dim property_name As String = e.PropertyName
        ' A controller that only reports its own isDirty does not dirty the workbook. Any other
        ' property name, including an empty one, does.
        If property_name <> PI_IS_DIRTY Then
            isDirty = True
        End If
    End Sub

    Private Function GetControllerOfType(Of t)(Optional isRemoved As Boolean = False) As List(Of t)
        If isRemoved = False Then 'only controllers that have not been removed yet
            ' OfType keeps only items whose runtime type is t, so other controllers are skipped
            ' rather than failing a cast.
            Return Controllers.OfType(Of t).ToList()
        Else ' This would include all controllers from Removed Tearsheets
            Return RemovedControllers.OfType(Of t).ToList()

        End If
    End Function

    Private Const MAX_NUMBER_OF_REMOVED_TABS As Integer = 1000
    Private Sub RemovedControllersChangedHandler(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _removedControllers.CollectionChanged
        ' When the 1001st controller is added, First, the oldest, is removed. That raises a nested
        ' Remove event, which re-enters here, finds 1000, and forwards it. Subscribers therefore
        ' see the Remove before the Add that caused it.
        If _removedControllers.Count > MAX_NUMBER_OF_REMOVED_TABS Then
            _removedControllers.Remove(_removedControllers.First())
        End If
        RaiseEvent RemovedControllersChanged(Me, e)
    End Sub
    Public Event RemovedControllersChanged(sender As Object, e As NotifyCollectionChangedEventArgs)


    Public Event DirtyChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Public, so code outside the class can also raise change notifications for this workbook.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Any change inside the header, whatever its name, is relayed as a change of the whole
    ''' CurrentWorkbookFileHeader property.
    ''' </summary>
    Public Sub CurrentWorkbookFileHeaderChanged(sender As Object, e As EventArgs)
        OnPropertyChanged(BreakWorkbook.PI_CURRENT_WORKBOOK_FILE_HEADER)
    End Sub
End Class
