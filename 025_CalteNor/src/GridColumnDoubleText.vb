''' <summary>
''' A grid column of numbers typed as text and shown with the column's digits; infinity and NaN
''' show only where ShowInfinity and ShowNaN allow them.
''' </summary>
Public Class GridColumnDoubleText
    Inherits GridColumnDecimals

    Private _showInfinity As Boolean
    Private _showNaN As Boolean

    Public Sub New(ByVal name As String)
        MyBase.New(name)
        EditorType = GetType(EditControlDoubleText)
        RefreshEditors()
    End Sub

    Public Property ShowInfinity As Boolean
        Get
            Return _showInfinity
        End Get
        Set(ByVal value As Boolean)
            If value = _showInfinity Then Exit Property
            _showInfinity = value
            RefreshEditors()
        End Set
    End Property

    Public Property ShowNaN As Boolean
        Get
            Return _showNaN
        End Get
        Set(ByVal value As Boolean)
            If value = _showNaN Then Exit Property
            _showNaN = value
            RefreshEditors()
        End Set
    End Property

    Protected Overrides Sub RefreshEditors()
        EditorParams = New Object() {New EditControlDoubleText.DoubleTextInputArguments() With {
            .DisplayedDigits = DisplayedDigits,
            .DisplayTrailingZeros = DisplayTrailingZeros,
            .ShowInfinity = _showInfinity,
            .ShowNaN = _showNaN,
            .EmptyInputIsNaN = EmptyInputIsNaN}}
    End Sub

End Class
