' Holds the scenario and the ring selection for a ring-selection screen, raising PropertyChanged
' so bound views refresh. Assigning a new selection notifies, updates the error message, then
' raises RingsSelected, including when the selection is Nothing. The error message stays empty
' until ShowError is called; from then on, a missing or empty selection shows the "no rings
' selected" resource string.
Imports System.ComponentModel

Public Class BMESelectRingsController
    Implements INotifyPropertyChanged

    Private _Scenario As Scenario

    Public Property Scenario As Scenario
        Get
            Return _Scenario
        End Get
        Set
            ' Compares references, so changing the current scenario object in place raises no
            ' notification.
            If Value Is _Scenario Then Return
            _Scenario = Value
            OnPropertyChanged(NameOf(Scenario))
        End Set
    End Property
    Public Const PI_STOPES As String = "Scenario"

    Private _selectedRings As List(Of RingEntity)

    Public Property SelectedRings As List(Of RingEntity)
        Get
            Return _selectedRings
        End Get
        Set
            ' A new list with identical contents still notifies and raises RingsSelected; changing
            ' the current list in place does neither.
            If _selectedRings Is Value Then Return

            _selectedRings = Value
            OnPropertyChanged(NameOf(SelectedRings))

            ' The message is updated before RingsSelected so that handlers see the current error
            ' state.
            RaiseRingsSelectedIfConditionsMet()

            Dim args As New EventArgs()
            RaiseEvent RingsSelected(Me, args)
        End Set
    End Property
    Public Const PI_SELECTEDRINGS As String = "SelectedRings"

    ReadOnly Property RingsAreSelected As Boolean
        Get
            ' Nothing and an empty list both count as no selection.
            Return (Me.SelectedRings IsNot Nothing) AndAlso (Me.SelectedRings.Count > 0)
        End Get
    End Property

    Private _currentErrorMessage As String


    Property CurrentErrorMessage As String
        Get
            Return _currentErrorMessage
        End Get
        Set
            If String.Equals(_currentErrorMessage, Value) Then Return
            _currentErrorMessage = Value
            OnPropertyChanged(NameOf(CurrentErrorMessage))
        End Set
    End Property
    Public Const PI_CURRENT_ERROR_MESSAGE As String = "CurrentErrorMessage"

    Sub UpdateSelectedRings(ByVal rings As List(Of RingEntity))
        If rings Is Nothing Then
            Me.SelectedRings = Nothing
            Return
        End If

        Me.SelectedRings = rings
    End Sub

    Private _showError As Boolean

    Sub ShowError()
        ' Nothing in this class resets the flag, so each instance switches to showing errors only
        ' once.
        If Me._showError Then Return
        Me._showError = True
        Me.RaiseRingsSelectedIfConditionsMet()
    End Sub

    Private Sub RaiseRingsSelectedIfConditionsMet()
        ' Example: after ShowError with zero rings, the message is set; selecting one ring sets it
        ' back to empty.
        If Not RingsAreSelected AndAlso _showError Then
            Me.CurrentErrorMessage = My.Resources.UI_Strings.str_No_rings_selected
        Else
            Me.CurrentErrorMessage = String.Empty
        End If
    End Sub

    Event RingsSelected(sender As Object, e As EventArgs)

    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged


    Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

End Class
