' Holds one export result row as three properties: a pass/fail/warn status, a message and a link.
' Each setter raises PropertyChanged only when the value really changes. The event carries the
' property name taken from a matching constant, so bound listeners can refresh just that property.
Imports System.ComponentModel
Imports CalteNor.AwesomeGridEnumerations


Namespace Lansaren.Controls
Public Class ResultsRow
    Implements INotifyPropertyChanged

#Region "Fields"
    ''' <summary>
    ''' Each PI_ constant must stay equal to its property's name, or listeners that match on the
    ''' name will miss the change.
    ''' </summary>
    Public Const PI_STATUS As String = "Status"
    Private _Status As PassFailWarnEnum
    Public Property Status As PassFailWarnEnum
        Set(ByVal value As PassFailWarnEnum)
            ' Comparing before assigning means setting the same value again raises no event.
            If _Status <> value Then
                _Status = value
                OnPropertyChanged(PI_STATUS)
            End If
        End Set
        Get
            Return _Status
        End Get
    End Property

    Public Const PI_MESSAGE As String = "Message"
    Private _Message As String
    Public Property Message As String
        Set(ByVal value As String)
            ' The shared String.Equals treats two Nothing values as equal but Nothing and "" as
            ' different, so changing from Nothing to an empty string still raises the event.
            If Not String.Equals(_Message, value) Then
                _Message = value
                OnPropertyChanged(PI_MESSAGE)
            End If
        End Set
        Get
            Return _Message
        End Get
    End Property

    Public Const PI_LINK As String = "Link"
    Private _Link As String
    Public Property Link As String
        Set(ByVal value As String)
            If Not String.Equals(_Link, value) Then
                _Link = value
                OnPropertyChanged(PI_LINK)

            End If
        End Set
        Get
            Return _Link
        End Get
    End Property
#End Region


#Region "Methods"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
#End Region


End Class
End Namespace
