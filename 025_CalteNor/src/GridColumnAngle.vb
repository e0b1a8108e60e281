Imports UUBase.Common.Math

''' <summary>
''' A grid column of angles, shown and typed in the column's angle convention: the rotation
''' convention, or the dump convention where isDumpAngle is set.
''' </summary>
Public Class GridColumnAngle
    Inherits GridColumnDecimals

    Private _angleConvention As IAngleConverter
    Private _isDumpAngle As Boolean

    Public Sub New(ByVal name As String)
        MyBase.New(name)
        EditorType = GetType(EditControlAngle)
        ' Builds the editor parameters right away, so the column has them from the start, with no
        ' convention and isDumpAngle False.
        RefreshEditors()
    End Sub

    Public Property AngleConvention As IAngleConverter
        Get
            Return _angleConvention
        End Get
        Set(ByVal value As IAngleConverter)
            ' Unlike isDumpAngle, this setter does not skip an equal value: assigning the same
            ' converter again still rebuilds the editor parameters and raises AngleConvention.
            _angleConvention = value
            RefreshEditors()
            OnPropertyChanged("AngleConvention")
        End Set
    End Property

    Public Property isDumpAngle As Boolean
        Get
            Return _isDumpAngle
        End Get
        Set(ByVal value As Boolean)
            If value = _isDumpAngle Then Exit Property
            _isDumpAngle = value
            RefreshEditors()
        End Set
    End Property

    Protected Overrides Sub RefreshEditors()
        ' Each call builds a fresh array holding one argument object; the digits settings are read
        ' from the base class at the moment of the call.
        EditorParams = New Object() {New RotationAngleEditControlArguments() With {
            .AngleConverter = _angleConvention,
            .IsDumpConvention = _isDumpAngle,
            .DisplayedDigits = DisplayedDigits,
            .DisplayTrailingZeros = DisplayTrailingZeros}}
    End Sub

End Class
