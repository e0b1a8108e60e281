' Holds the list of conditional wireframe styles and reports changes to it through PropertyChanged
' so bound views can refresh. Replacing the list goes through SetProperty, which raises the event
' only when the new reference differs. Edits made inside the list do not raise it, so callers use
' StylesChanged. Load copies another instance by cloning each style, then raises PropertyChanged
' and ValuesLoaded; Clone builds a new instance and fills it through Load.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces

Public Class WireframeRenderSettings
    Implements IBindableObject

    Private _conditionalStyles As System.Collections.Generic.List(Of WireframeConditionalStyle)

    Public Property ConditionalStyles As System.Collections.Generic.List(Of WireframeConditionalStyle)
        Get
            Return _conditionalStyles
        End Get
        Set
            SetProperty(_conditionalStyles, Value, PiConditionalStyles)
        End Set
    End Property

    Public Const PiConditionalStyles As String = "ConditionalStyles"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event ValuesLoaded(sender As Object, e As EventArgs)

    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <CallerMemberName> Optional propertyName As String = Nothing) As Boolean
        ' List values compare by reference here, so assigning the same list again raises no event.
        If (Object.Equals(storage, value)) Then
            Return False
        End If
        storage = value
        OnPropertyChanged(propertyName)
        Return True
    End Function

    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim rgs As WireframeRenderSettings = TryCast(item, WireframeRenderSettings)

        If rgs IsNot Nothing Then
            ' Snapshot before Clear: when item is this same instance, clearing first would empty
            ' the source and lose every style.
            Dim oldcondstyles As New List(Of WireframeConditionalStyle)(rgs.ConditionalStyles)
            ConditionalStyles.Clear()
            For Each condStyle As WireframeConditionalStyle In oldcondstyles
                ConditionalStyles.Add(condStyle.Clone())
            Next
            StylesChanged()

            'fire load event
            RaiseEvent ValuesLoaded(Me, New EventArgs)
        End If
    End Sub

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function
    Public Function Clone() As WireframeRenderSettings
        Dim rtn As New WireframeRenderSettings
        rtn.Load(Me)
        Return rtn
    End Function

    Public Sub StylesChanged()
        OnPropertyChanged(PiConditionalStyles)
    End Sub

End Class
