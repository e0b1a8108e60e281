''' <summary>
''' Adds a count of decimal digits and free-text comments to the base controller, and both raise
''' PropertyChanged when they change. UpdateCalculations raises the CalculationsUpdated event so
''' listeners can refresh their results.
''' </summary>
Public MustInherit Class AbstractCalculatorController
    Inherits AbstractBaseController

    Public Event CalculationsUpdated(ByVal sender As Object, ByVal e As EventArgs)

    Protected _numDecimalDigits As Int32
    Public Const PI_DECIMAL_DIGITS = "NumDecimalDigits"
    Protected _comments As String
    Public Const PI_COMMENTS = "Comments"

    Public Overridable Property NumDecimalDigits As Int32
        Get
            Return _numDecimalDigits
        End Get
        Set(value As Int32)
            If _numDecimalDigits = value Then
                Exit Property
            End If

            _numDecimalDigits = value
            OnPropertyChanged(PI_DECIMAL_DIGITS)
        End Set
    End Property

    Public Property Comments As String
        Get
            Return _comments
        End Get

        Set(value As String)
            ' Unlike the base class's =, String.Equals treats Nothing and an empty string as
            ' different, so a change between them raises the event.
            If String.Equals(value, _comments) Then
                Exit Property
            End If
            _comments = value
            OnPropertyChanged(PI_COMMENTS)
        End Set
    End Property

    Public Sub DecreaseDecimalDigits()
        ' Each step goes through the property, so it raises PropertyChanged; at 0 a decrease does
        ' nothing.
        If NumDecimalDigits > 0 Then
            NumDecimalDigits -= 1
        End If
    End Sub

    Public Sub IncreaseDecimalDigits()
        ' The upper limit is 15, so an increase from 15 leaves the value and raises no event.
        If NumDecimalDigits < 15 Then
            NumDecimalDigits += 1
        End If
    End Sub

    ''' <summary>
    ''' Only this class can raise its event, so an override must call MyBase.UpdateCalculations or
    ''' CalculationsUpdated never fires.
    ''' </summary>
    Public Overridable Sub UpdateCalculations()
        RaiseEvent CalculationsUpdated(Me, New EventArgs())
    End Sub

End Class
