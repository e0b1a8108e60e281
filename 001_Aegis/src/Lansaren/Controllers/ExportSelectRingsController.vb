' Holds the rings chosen for export and a validation message a view can bind to. Assigning
' SelectedRings raises PropertyChanged, then recomputes CurrentErrorMessage, then raises
' RingsSelected, in that order. The "no rings selected" message stays hidden until ShowError has
' been called; after that, any null or empty selection shows it.
Namespace Lansaren.Controllers
Public Class ExportSelectRingsController
    Implements System.ComponentModel.INotifyPropertyChanged


#Region " Properties "


#Region "RingSet"
    Private _RingSet As RingSet

    Public Const PI_STOPE As String = "RingSet"
    Public Property RingSet As RingSet
        Get
            Return _RingSet
        End Get
        Set(ByVal value As RingSet)
            ' Reference comparison, so reassigning the same instance raises nothing, even if its
            ' contents have changed.
            If value Is _RingSet Then Return
            _RingSet = value
            OnPropertyChanged(PI_STOPE)
        End Set
    End Property
#End Region

#Region "SelectedRings"
    Private _SelectedRings As List(Of RingEntity)

    Public Const PI_SELECTEDRINGS As String = "SelectedRings"
    Public Property SelectedRings As List(Of RingEntity)
        Get
            Return _SelectedRings
        End Get
        Set(ByVal value As List(Of RingEntity))
            If value Is _SelectedRings Then Return
            _SelectedRings = value
            OnPropertyChanged(PI_SELECTEDRINGS)
            ' The message is recomputed before RingsSelected fires, so handlers already see the
            ' updated CurrentErrorMessage.
            CheckForWarnings()
            RaiseEvent RingsSelected(Me, New EventArgs)
        End Set
    End Property
    Public ReadOnly Property RingsAreSelected As Boolean
        Get
            Return SelectedRings IsNot Nothing AndAlso SelectedRings.Count > 0
        End Get
    End Property
    Public Event RingsSelected(sender As Object, e As EventArgs)

#End Region

#Region "CurrentErrorMessage"
    Private _CurrentErrorMessage As String
    Public Const PI_CURRENT_ERROR_MESSAGE As String = "CurrentErrorMessage"

    Public Property CurrentErrorMessage As String
        Get
            Return _CurrentErrorMessage
        End Get
        Set(value As String)
            ' Nothing and an empty string count as different here, so the first clear from Nothing
            ' still raises a notification.
            If String.Equals(_CurrentErrorMessage, value) Then Return
            _CurrentErrorMessage = value
            OnPropertyChanged(PI_CURRENT_ERROR_MESSAGE)
        End Set
    End Property
#End Region

#End Region


#Region " Methods "
    Public Sub UpdateSelectedRings(rings As List(Of RingEntity))
        If rings Is Nothing Then
            SelectedRings = Nothing
        Else
            SelectedRings = rings
        End If
    End Sub
#End Region

#Region " Warnings "
    ''' <summary>
    ''' Nothing in this class resets this to False, so once errors are shown they stay switched on.
    ''' </summary>
    Private _forceShowAllWarnings As Boolean
    Public Sub ShowError()
        ' Repeat calls do nothing, because the SelectedRings setter keeps the message current from
        ' then on.
        If Not _forceShowAllWarnings Then
            _forceShowAllWarnings = True
            CheckForWarnings()
        End If
    End Sub

    ''' <summary>
    ''' For example, a null or empty list gives an empty message while the flag is False and the
    ''' no-rings string once it is True; any non-empty list clears the message.
    ''' </summary>
    Private Sub CheckForWarnings()
        If RingsAreSelected = True Then
            CurrentErrorMessage = String.Empty
        ElseIf _forceShowAllWarnings = True Then
            CurrentErrorMessage = My.Resources.UI_Strings.str_No_rings_selected
        Else
            CurrentErrorMessage = String.Empty
        End If
    End Sub


#End Region

#Region " Event handeling "
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub


#End Region


End Class
End Namespace
