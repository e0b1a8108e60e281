' Defines a SuperGrid column of unit-bearing double values that edits its cells with
' EditControlDoubleWithUnits. It adds ShowInfinity and ShowNaN switches to the decimal column it
' extends. Any change to a setting rebuilds the editor parameters through RefreshEditors, so the
' editor receives the new options.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style

Public Class GridColumnDoubleWithUnits
    Inherits GridColumnDecimalWithUnits

#Region "========= Members =========="

    Protected _ShowInfinity As Boolean

#End Region

    Public Sub New()
        ' Both constructors set the editor type and then call RefreshEditors, so EditorParams is
        ' built for the double editor from the start, with both flags False.
        EditorType = GetType(EditControlDoubleWithUnits)
        RefreshEditors()
    End Sub

    Public Sub New(ByVal name As String)
        MyBase.New(name)
        EditorType = GetType(EditControlDoubleWithUnits)
        RefreshEditors()
    End Sub


#Region "========= Properties =========="

    Public Property ShowInfinity As Boolean
        Get
            Return Me._ShowInfinity
        End Get
        Set(ByVal value As Boolean)
            ' EditorParams is rebuilt only when the value actually changes; assigning the current
            ' value does nothing.
            If value <> Me._ShowInfinity Then
                Me._ShowInfinity = value
                Me.RefreshEditors()
            End If
        End Set
    End Property

    Public Property ShowNaN As Boolean
        Get
            Return Me._ShowNaN
        End Get
        Set(ByVal value As Boolean)
            If value <> Me._ShowNaN Then
                Me._ShowNaN = value
                Me.RefreshEditors()
            End If
        End Set
    End Property
    Protected _ShowNaN As Boolean

#End Region


#Region "========= Custom Editor =========="


    Protected Overrides Sub RefreshEditors()
        ' The values are passed by position, so their order must match the InputArguments
        ' constructor. EditorParams holds a single element, this one InputArguments object.
        Me.EditorParams = New Object() {New EditControlDoubleWithUnits.InputArguments(Me.DisplayedDigits, Me.DisplayTrailingZeros, Me.UnitConverter, Me.DisplayUnit, Me.ShowInfinity, Me.ShowNaN, Me.EmptyInputIsNaN)}
    End Sub

#End Region

End Class
