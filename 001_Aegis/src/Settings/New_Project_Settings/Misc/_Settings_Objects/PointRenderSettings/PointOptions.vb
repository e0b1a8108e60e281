' Pairs a PointStyle with a DisplayMode that says whether that style overrides a point's own
' style. The OverriddenPointStyle setter moves its PropertyChanged subscription from the old style
' object to the new one, and the handler forwards each change of the inner style through this
' object's own PropertyChanged, with the original sender and arguments. Load copies into the
' existing style object rather than replacing it, so that subscription stays in place. Clone
' starts from a default instance and loads into it.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles
Imports calmeZo.Utilities

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings

    Partial Public Class PointOptions
        Implements INotifyPropertyChanged, IBindableObject

        ''' <summary>A default point style, which overrides the point's own.</summary>
        Public Sub New()
            Me.New(New PointStyle(), True)
        End Sub

        ''' <summary>The point style given, overriding the point's own style or not.</summary>
        Public Sub New(style As PointStyle, overrideStyle As Boolean)
            OverriddenPointStyle = style
            ' Set through the field, so construction raises no PointDisplayMode change.
            m_PointDisplayMode = If(overrideStyle, DisplayMode.OverrideStyle, DisplayMode.PointStyle)
        End Sub

        Public Property OverriddenPointStyle As PointStyle
            Get
                Return _pointStyle
            End Get
            Set(ByVal value As PointStyle)
                ' Two-argument Equals here is the shared Object.Equals with value comparison, so a
                ' new style equal to the current one is not stored and the current instance stays
                ' subscribed.
                If Equals(_pointStyle, value) Then Return
                ' Unsubscribing first stops the replaced style's edits from still being forwarded
                ' from this object.
                If _pointStyle IsNot Nothing Then RemoveHandler _pointStyle.PropertyChanged, AddressOf _pointStyle_PropertyChanged
                _pointStyle = value
                If _pointStyle IsNot Nothing Then AddHandler _pointStyle.PropertyChanged, AddressOf _pointStyle_PropertyChanged
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(OverriddenPointStyle)))
            End Set
        End Property

        Public Const PiOverriddenPointStyle As String = NameOf(OverriddenPointStyle)
        Private _pointStyle As PointStyle

        Public Enum DisplayMode
            ''' <summary>
            ''' Each mode carries a string key for its description.
            ''' </summary>
            <LocalizableDescription("str_OverrideStyle")>
            OverrideStyle
            <LocalizableDescription("str_PointStyle")>
            PointStyle
        End Enum

        Public Property PointDisplayMode As DisplayMode
            Get
                Return m_PointDisplayMode
            End Get
            Set(value As DisplayMode)
                If Equals(m_PointDisplayMode, value) Then Return
                m_PointDisplayMode = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(PointDisplayMode)))
            End Set
        End Property

        Public Const PiPointDisplayMode As String = NameOf(PointDisplayMode)
        Private m_PointDisplayMode As DisplayMode

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private Sub _pointStyle_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            RaiseEvent PropertyChanged(sender, e)
        End Sub

        Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
            Dim rule = TryCast(item, PointOptions)
            If rule Is Nothing Then Return
            ' Loads into the current style in place, so that style must not be Nothing; handlers
            ' attached to it keep working.
            OverriddenPointStyle.Load(rule.OverriddenPointStyle)
            PointDisplayMode = rule.PointDisplayMode
        End Sub


        Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
            Return Clone()
        End Function

        Public Function Clone() As PointOptions
            ' The parameterless constructor supplies a fresh PointStyle for Load to fill, so the
            ' copy shares no style object with the source.
            Dim nr As New PointOptions
            nr.Load(Me)
            Return nr
        End Function

        Overloads Function Equals(other As PointOptions) As Boolean
            If other Is Nothing Then Return False
            If Me Is other Then Return True
            If Not other.PointDisplayMode = PointDisplayMode Then Return False
            If Not other.OverriddenPointStyle.Equals(OverriddenPointStyle) Then Return False
            Return True
        End Function

        Overrides Function Equals(obj As Object) As Boolean
            ' Requires an exact runtime type match, so a derived instance never compares equal to
            ' a PointOptions.
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType Then Return False
            If Me Is obj Then Return True
            Return Equals(CType(obj, PointOptions))
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return HashCodes.CreateHashCode()
        End Function

    End Class

End Namespace
