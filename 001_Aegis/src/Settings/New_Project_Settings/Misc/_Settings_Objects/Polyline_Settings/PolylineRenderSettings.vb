' Holds an ordered list of conditional polyline styles and tells bound listeners when that list
' changes. Assigning the property goes through SetProperty, which raises PropertyChanged only when
' a different list is assigned, so edits made inside the list need StylesChanged to be announced.
' Load replaces this object's styles with clones of another instance's styles, then raises
' PropertyChanged and ValuesLoaded in that order. Clone builds its copy by passing this instance
' to Load on a new object. Equality compares the styles pair by pair, in order.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports calmeZo.Utilities
Imports UUBase.Common.Core.Interfaces

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
    Public Class PolylineRenderSettings
        Implements IBindableObject


#Region "Properties"

        Private _conditionalStyles As List(Of PolylineConditionalStyle)

        ''' <summary>
        ''' Property name as a constant, matching the name that PropertyChanged reports for the
        ''' style list.
        ''' </summary>
        Public Const PiConditionalStyles As String = NameOf(ConditionalStyles)

        Public Property ConditionalStyles As List(Of PolylineConditionalStyle)
            Get
                Return _conditionalStyles
            End Get
            Set(value As List(Of PolylineConditionalStyle))
                SetProperty(_conditionalStyles, value, NameOf(ConditionalStyles))
            End Set
        End Property

#End Region


#Region "Events"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Event ValuesLoaded(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Property Changed"

        Protected Function SetProperty(Of T)(ByRef storage As T, ByVal value As T, <CallerMemberName> Optional ByVal propertyName As String = Nothing) As Boolean
            ' For lists this is a reference comparison, so assigning the same list instance again
            ' raises no event.
            If Object.Equals(storage, value) Then
                Return False
            End If
            storage = value
            OnPropertyChanged(propertyName)
            Return True
        End Function

        Protected Sub OnPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

#End Region

#Region "Functions"

        Public Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load

            ' Any other type of item is ignored, and no event is raised.
            Dim renderSettings = TryCast(item, PolylineRenderSettings)

            If renderSettings Is Nothing Then
                Exit Sub
            End If

            ' The snapshot keeps Load(Me) working: without it, the Clear below would empty the
            ' very list being copied.
            Dim _linestyles1 As New List(Of PolylineConditionalStyle)(renderSettings.ConditionalStyles)

            Me.ConditionalStyles.Clear()

            For Each style In _linestyles1
                ' Each style is cloned, so later edits to the source's styles do not reach this
                ' instance.
                Me.ConditionalStyles.Add(style.Clone)
            Next
            ' Clear and Add bypass the setter, so the change is announced here instead.
            StylesChanged()

            RaiseEvent ValuesLoaded(Me, New EventArgs)

        End Sub

        Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
            Return Clone()
        End Function

        Public Function Clone() As PolylineRenderSettings
            Dim output As New PolylineRenderSettings
            output.Load(Me)
            Return output
        End Function

        Public Sub StylesChanged()
            OnPropertyChanged(NameOf(ConditionalStyles))
        End Sub

#End Region

#Region "Compare & Hash"

        Public Overloads Function Equals(ByVal other As PolylineRenderSettings) As Boolean
            If other Is Nothing Then
                Return False
            End If
            If ReferenceEquals(Me, other) Then
                Return True
            End If
            ' Order matters: lists [A, B] and [B, A] have equal counts but fail the element check
            ' at index 0.
            If Not other.ConditionalStyles.Count = ConditionalStyles.Count Then
                Return False
            End If
            If other.ConditionalStyles.Any Then
                For i = 0 To other.ConditionalStyles.Count - 1
                    If Not Object.Equals(other.ConditionalStyles(i), ConditionalStyles(i)) Then
                        Return False
                    End If
                Next
            End If
            Return True
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If ReferenceEquals(Me, obj) Then
                Return True
            End If
            ' The exact type must match, so an instance of a derived type never equals a base
            ' instance.
            If obj Is Nothing OrElse Not obj.GetType = Me.GetType Then
                Return False
            End If
            Return Equals(DirectCast(obj, PolylineRenderSettings))
        End Function

        Public Overrides Function GetHashCode() As Integer

            Return HashCodes.CreateHashCode()

        End Function


#End Region


    End Class
End Namespace
