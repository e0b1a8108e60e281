Imports System.ComponentModel

Public Class MoveRingsControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Holds the same property name that the DisplayBaseUnits setter passes in its PropertyChanged
    ''' event.
    ''' </summary>
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"

    Public Property DisplayBaseUnits As Boolean
        Get
            Return Me.mDisplayBaseUnits
        End Get
        Set(value As Boolean)
            ' Setting the current value again does nothing, so listeners get no event for it.
            If Me.mDisplayBaseUnits <> value Then
                Me.mDisplayBaseUnits = value
                ' Keeps the inner distance textbox showing the same units as this control.
                Me.distanceUnitNumericDisplayTextbox.DisplayBaseUnits = Me.mDisplayBaseUnits

                ' Raised last, so handlers already see both values updated.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DisplayBaseUnits"))
            End If
        End Set
    End Property

    Private mDisplayBaseUnits As Boolean

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

End Class
