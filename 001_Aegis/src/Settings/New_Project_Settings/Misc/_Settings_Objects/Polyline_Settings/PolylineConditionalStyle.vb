' Pairs a criteria string with a visibility flag and a polyline style to form one conditional
' drawing rule that notifies listeners through PropertyChanged. Every property setter goes through
' SetProperty, which stores the value and raises the event only when Object.Equals reports a
' difference. Load copies another rule into this one but keeps this object's own Style instance.
' Clone builds an empty rule and loads into it, so a clone's Style is a separate copy. Two factory
' methods supply a visible solid black rule with empty criteria and a hidden rule.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings
Imports UUBase.Common.ObjectStyles
Imports calmeZo.Utilities

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Public Class PolylineConditionalStyle
    Implements IBindableObject

    Public Property Criteria As String
        Get
            Return _Criteria
        End Get
        Set(value As String)
            SetProperty(_Criteria, value)
        End Set
    End Property
    Private _Criteria As String
    Public Const PiCriteria As String = NameOf(Criteria)

    Public Property Visible As Boolean
        Get
            Return _Visible
        End Get
        Set(value As Boolean)
            SetProperty(_Visible, value)
        End Set
    End Property
    Private _Visible As Boolean
    Public Const PiVisible As String = NameOf(Visible)

    Public Property Style As PolylineOptions
        Get
            Return _Style
        End Get
        Set(value As PolylineOptions)
            SetProperty(_Style, value)
        End Set
    End Property
    Private _Style As PolylineOptions
    Public Const PiStyle As String = NameOf(Style)

    Public Shared Function OverridenSolidBlackLine() As PolylineConditionalStyle
        Return New PolylineConditionalStyle With {
            .Criteria = String.Empty,
            .Visible = True,
            .Style = New PolylineOptions(New LineStyle2(Color.Black, 1, Drawing2D.DashStyle.Solid), True)
        }
    End Function

    ''' <summary>
    ''' Only Visible is set, so Criteria and Style stay Nothing.
    ''' </summary>
    Public Shared Function HiddenLine() As PolylineConditionalStyle
        Return New PolylineConditionalStyle With
        {
            .Visible = False
        }
    End Function

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Returns True only when the value was stored. CallerMemberName fills propertyName, so each
    ''' setter reports its own property name without passing it.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <CallerMemberName> Optional propertyName As String = Nothing) As Boolean
        If Object.Equals(storage, value) Then
            Return False
        End If

        storage = value
        OnPropertyChanged(propertyName)
        Return True
    End Function

    ''' <summary>
    ''' Protected callback for the <see cref="PropertyChanged"/> event.
    ''' </summary>
    ''' <param name="propertyName">Specifies the name of the property changed. This variable is optional and will automatically be assigned.</param>
    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Copies values into this existing object; items of any other type are ignored. Style is
    ''' loaded in place when already set, otherwise set to a copy, so this object keeps its own Style instance.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim p As PolylineConditionalStyle = TryCast(item, PolylineConditionalStyle)
        If p IsNot Nothing Then
            Criteria = p.Criteria
            Visible = p.Visible
            If Style Is Nothing Then
                Style = p.Style?.Clone()
            Else
                Style.Load(p.Style)
            End If
        End If
    End Sub

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As PolylineConditionalStyle
        ' The fresh object has no Style, so Load takes the Clone branch and the copy never shares
        ' the source's Style.
        Dim n As New PolylineConditionalStyle
        n.Load(Me)
        Return n
    End Function

    Public Overloads Function Equals(other As PolylineConditionalStyle) As Boolean
        If other Is Nothing Then Return False
        If Me Is other Then Return True
        If other.Visible <> Visible Then Return False
        ' Style equality depends on the Equals of PolylineOptions, and two Nothing styles count as
        ' equal.
        If Not Object.Equals(other.Style, Style) Then Return False
        ' VB string comparison treats Nothing and an empty string as equal. A HiddenLine rule,
        ' whose criteria is Nothing, therefore matches an otherwise identical rule with empty
        ' criteria.
        Return other.Criteria = Criteria
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Me Is obj Then Return True
        ' The runtime types must match exactly, so an instance of a derived class never equals a
        ' base instance here.
        If obj.GetType IsNot Me.GetType Then Return False
        Return Equals(DirectCast(obj, PolylineConditionalStyle))
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return HashCodes.CreateHashCode()
    End Function
End Class
End Namespace
