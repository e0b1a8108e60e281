' Holds the display settings for annotated points: a distance from the plane and an ordered list
' of conditional styles. The object is bindable and raises change notifications, and flat
' data-package classes convert it to and from a serializable form. Both property setters go
' through SetProperty, which notifies only when the value differs, so edits made to the style list
' in place need StylesChanged to notify. Load copies another instance by cloning each style, and
' Clone builds a fresh instance through Load. AnnotatedPointDisplaySettingsDp maps each style
' through PointConditionalStyleDp, and PointOptionsDp does the same for the point options of a
' style.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Extensions

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings

    Public Class AnnotatedPointDisplaySettings
        Implements INotifyPropertyChanged
        Implements IBindableObject

#Region "Events"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Methods"

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Sub OnPropertyChanged(propertyStr As String)

            ' If no handler is attached, RaiseEvent does nothing.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyStr))

        End Sub

#End Region

#Region "Properties"

        Private _DistanceFromPlane As Double
        Public Const PiDistanceFromPlane As String = "DistanceFromPlane"
        Public Property DistanceFromPlane As Double
            Get
                Return _DistanceFromPlane
            End Get
            Set(value As Double)
                ' CallerMemberName fills in "DistanceFromPlane", which matches
                ' PiDistanceFromPlane. The comparison here is exact, so any tiny change raises
                ' PropertyChanged, unlike the tolerance that Equals uses.
                SetProperty(_DistanceFromPlane, value)
            End Set
        End Property

        ''' <summary>
        ''' Starts as an empty list. Equals, Load and GetDataPackage read it without a null check.
        ''' </summary>
        Private _ConditionalStyles As New List(Of PointConditionalStyle)
        Public Const PiConditionalStyles As String = "ConditionalStyles"
        Public Property ConditionalStyles As List(Of PointConditionalStyle)
            Get
                Return _ConditionalStyles
            End Get
            Set(value As List(Of PointConditionalStyle))
                ' List(Of T) compares by reference, so assigning the same instance raises nothing.
                ' Assigning a different list with identical contents still notifies.
                SetProperty(_ConditionalStyles, value)
            End Set
        End Property

#End Region

#Region "PropertyChanged Event"

        <MethodImpl(MethodImplOptions.NoInlining)>
        Protected Function SetProperty(Of T)(ByRef storage As T,
                                           value As T,
                                           <CallerMemberName()> Optional propertyName As String = Nothing) As Boolean
            ' Object.Equals treats two Nothing values as equal. In that case the field is left
            ' unchanged and no event is raised.
            If Object.Equals(storage, value) Then Return False
            storage = value
            OnPropertyChanged(propertyName)
            Return True
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Sub StylesChanged()
            ' For callers that Clear, Add or edit ConditionalStyles in place, because those
            ' changes never pass through the setter.
            OnPropertyChanged(PiConditionalStyles)
        End Sub

#End Region

#Region "Loaded Event"

        Public Event ValuesLoaded(sender As Object, e As EventArgs)

#End Region

#Region "Equals"

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Overrides Function Equals(obj As Object) As Boolean

            If Me Is obj Then Return True

            ' Exact type match, so an instance of a derived class never equals a base instance.
            If obj Is Nothing OrElse obj.GetType() IsNot [GetType]() Then Return False

            Dim o As AnnotatedPointDisplaySettings = CType(obj, AnnotatedPointDisplaySettings)

            ' The comparison is by position, so the order of the styles matters: [A, B] does not
            ' equal [B, A].
            If o.ConditionalStyles.Count <> ConditionalStyles.Count Then Return False

            If o.ConditionalStyles.Any Then
                For i As Integer = 0 To o.ConditionalStyles.Count - 1
                    If Not Object.Equals(o.ConditionalStyles(i),
                                     ConditionalStyles(i)) Then
                        Return False
                    End If
                Next
            End If

            ' DistanceFromPlane is compared within a tolerance of 0.00001 rather than exactly.
            If Not o.DistanceFromPlane.EffectivelyEquals(DistanceFromPlane, 0.00001) Then
                Return False
            End If

            Return True

        End Function

#End Region

#Region "Load"

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load

            ' If the input is Nothing or of another type, nothing changes and no events are
            ' raised.
            Dim s As AnnotatedPointDisplaySettings = TryCast(settings, AnnotatedPointDisplaySettings)

            If s IsNot Nothing Then

                ' The source items are snapshot before clearing. When s Is Me, the source and
                ' target lists are the same list, and clearing first would lose every style.
                Dim l As New List(Of PointConditionalStyle)(s.ConditionalStyles)

                ConditionalStyles.Clear()

                For Each a As PointConditionalStyle In l
                    ' Each style is cloned so the two settings objects share no style instances.
                    ConditionalStyles.Add(a.Clone)
                Next

                DistanceFromPlane = s.DistanceFromPlane

                ' The list was changed in place above, so the setter never fired. This raises the
                ' notification explicitly.
                StylesChanged()

                ' Raised last, once every value has been applied.
                RaiseEvent ValuesLoaded(Me, New EventArgs)

            End If

        End Sub

#End Region

#Region "IBindableObject"

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
            Return Clone()
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Function Clone() As AnnotatedPointDisplaySettings
            Dim a As New AnnotatedPointDisplaySettings
            ' Handlers cannot observe events raised by this Load, because the instance is brand
            ' new.
            a.Load(Me)
            Return a
        End Function

#End Region

    End Class

    ''' <summary>
    ''' A plain serializable copy of AnnotatedPointDisplaySettings in which each style is held as a
    ''' PointConditionalStyleDp.
    ''' </summary>
    Public Class AnnotatedPointDisplaySettingsDp

#Region "Properties"

        Public Property ConditionalStyles As List(Of PointConditionalStyleDp)

        Public Property DistanceFromPlane As Double

#End Region

#Region "Datapackage API"

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetDataPackage(settings As AnnotatedPointDisplaySettings) As AnnotatedPointDisplaySettingsDp

            Dim a As New AnnotatedPointDisplaySettingsDp

            Dim cp As New List(Of PointConditionalStyleDp)

            ' settings must not be Nothing, because it is dereferenced without a check.
            For Each c As PointConditionalStyle In settings.ConditionalStyles

                cp.Add(PointConditionalStyleDp.GetDataPackage(c))

            Next

            a.ConditionalStyles = cp

            a.DistanceFromPlane = settings.DistanceFromPlane

            Return a

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function LoadFromDataPackage(dataPackage As AnnotatedPointDisplaySettingsDp) As AnnotatedPointDisplaySettings

            If dataPackage IsNot Nothing Then

                Dim o As New AnnotatedPointDisplaySettings

                Dim condList As New List(Of PointConditionalStyle)

                ' A Nothing entry in the package list becomes a Nothing style, because
                ' PointConditionalStyleDp.LoadFromDataPackage returns Nothing for it.
                For Each pp As PointConditionalStyleDp In dataPackage.ConditionalStyles

                    condList.Add(PointConditionalStyleDp.LoadFromDataPackage(pp))

                Next

                ' This assignment goes through the setter, but the instance is new, so no handler
                ' sees the event.
                o.ConditionalStyles = condList

                o.DistanceFromPlane = dataPackage.DistanceFromPlane

                Return o

            Else

                ' Nothing in gives Nothing out.
                Return Nothing

            End If

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetAcceptableTypeNames() As String()

            ' Returns the full type name of the live settings class, not of this data-package
            ' class.
            Return {GetType(AnnotatedPointDisplaySettings).ToString}

        End Function

#End Region

    End Class

    ''' <summary>
    ''' Serializable form of PointOptions: OverriddenPointStyle is stored as AnnotatedPointStyle and
    ''' PointDisplayMode as DisplayMode.
    ''' </summary>
    Public Class PointOptionsDp

#Region "Properties"

        Public Property AnnotatedPointStyle As UUBase.Serialization.PointStyleDP

        Public Property DisplayMode As PointOptions.DisplayMode

#End Region

#Region "Datapackage API"

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetDataPackage(ps As PointOptions) As PointOptionsDp

            ' ps must not be Nothing, because its members are read directly.
            Return New PointOptionsDp() With {
                                    .AnnotatedPointStyle = UUBase.Serialization.PointStyleDP.GetDataPackage(ps.OverriddenPointStyle),
                                    .DisplayMode = ps.PointDisplayMode
                                }

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function LoadFromDataPackage(dataPackage As PointOptionsDp) As PointOptions

            If dataPackage IsNot Nothing Then

                ' The point style is rebuilt through PointStyleDP.LoadFromDataPackage, and the
                ' display mode is copied as is.
                Dim o As New PointOptions() With {.OverriddenPointStyle = UUBase.Serialization.PointStyleDP.LoadFromDataPackage(dataPackage.AnnotatedPointStyle),
                .PointDisplayMode = dataPackage.DisplayMode}

                Return o

            Else

                Return Nothing

            End If

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Function GetAcceptableTypeNames() As String()

            Return {GetType(PointOptions).ToString}

        End Function

#End Region

    End Class

End Namespace
