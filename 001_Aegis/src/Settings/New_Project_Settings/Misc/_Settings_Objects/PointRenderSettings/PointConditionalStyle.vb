' Holds one conditional rule for drawing points: a criteria string, a visibility flag and a
' PointOptions style, plus two preset factories. Every property setter goes through SetProperty,
' so PropertyChanged fires only when the new value differs by Object.Equals. Clone builds an empty
' instance and runs Load on it, which copies Criteria and Visible and gives the new instance its
' own copy of Style, so the clone shares no PointOptions with its source. Equality compares all
' three properties.
Imports UUBase.Common.Core.Interfaces
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.ObjectStyles
Imports calmeZo.Utilities

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings

    Public Class PointConditionalStyle
        Implements IBindableObject

        Private _criteria As String
        Public Const PiCriteria As String = NameOf(Criteria)
        Public Property Criteria As String
            Get
                Return _criteria
            End Get
            Set(value As String)
                SetProperty(_criteria, value)
            End Set
        End Property

        Private _visible As Boolean
        Public Const PiVisible As String = NameOf(Visible)
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                SetProperty(_visible, value)
            End Set
        End Property

        Private _style As PointOptions
        Public Const PiStyle As String = NameOf(Style)
        Public Property Style As PointOptions
            Get
                Return _style
            End Get
            Set(value As PointOptions)
                SetProperty(_style, value)
            End Set
        End Property

        ''' <summary>
        ''' Preset that is visible, has an empty criteria string and overrides the point's own style
        ''' with a black PointStyle on an empty SVG document, with black 12 pt Arial text.
        ''' </summary>
        Public Shared Function OverridenSolidBlackPoint() As PointConditionalStyle
            Return New PointConditionalStyle With {.Criteria = String.Empty, .Visible = True, .Style = New PointOptions(New PointStyle(New Svg.SvgDocument(), 1, Color.Black, New TextStyle(Color.Black, New Font("Arial", 12), Nothing)), True)}
        End Function

        Public Shared Function HiddenPoint() As PointConditionalStyle
            ' Leaves Criteria and Style as Nothing; Equals still treats this Criteria as equal to
            ' an empty string, since VB string comparison treats Nothing as empty.
            Return New PointConditionalStyle With {.Visible = False}
        End Function

#Region "IRecord implementation"
        ''' <summary>
        ''' Returns False and raises nothing for an equal value, so setting Visible to True twice
        ''' raises one event; CallerMemberName supplies the property name.
        ''' </summary>
        Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <CallerMemberName> Optional propertyName As String = Nothing) As Boolean
            If Object.Equals(storage, value) Then Return False
            storage = value
            OnPropertyChanged(propertyName)
            Return True
        End Function

        Protected Sub OnPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
            ' Copied to a local first so the handler checked is the one invoked, even if a
            ' subscriber detaches in between.
            Dim handler As PropertyChangedEventHandler = PropertyChangedEvent
            If handler IsNot Nothing Then handler(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Style is loaded in place, not replaced, where this instance already holds one; else it
        ''' gets a copy of the source's. A source with no Style leaves an existing one unchanged.
        ''' </summary>
        Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
            Dim rule = TryCast(item, PointConditionalStyle)
            If rule Is Nothing Then Return
            Criteria = rule.Criteria
            Visible = rule.Visible
            If Style Is Nothing Then Style = rule.Style?.Clone() Else Style.Load(rule.Style)
        End Sub

        Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
            Return Clone()
        End Function

        Public Function Clone() As PointConditionalStyle
            Dim nr As New PointConditionalStyle
            nr.Load(Me)
            Return nr
        End Function

        Public Overloads Function Equals(other As PointConditionalStyle) As Boolean
            If Me Is other Then Return True
            If other Is Nothing Then Return False
            If other.Visible <> Visible Then Return False
            ' Object.Equals counts two Nothing styles as equal and Nothing against a style as
            ' unequal, and otherwise uses PointOptions.Equals.
            If Not Object.Equals(other.Style, Style) Then Return False
            If other.Criteria <> Criteria Then Return False
            Return True
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            If Me Is obj Then Return True
            ' Requires the exact same runtime type, so an instance of a derived class never equals
            ' a base instance.
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType Then Return False
            Return Equals(CType(obj, PointConditionalStyle))
        End Function


        Public Overrides Function GetHashCode() As Integer
            Return HashCodes.CreateHashCode()
        End Function

#End Region

    End Class

End Namespace
