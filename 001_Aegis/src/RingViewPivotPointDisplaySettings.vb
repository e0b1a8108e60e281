' Extends the pivot point display settings with a flag for hole collar pivot lines and a line
' style for those lines. Both constructors create the style object so it starts out non-Nothing.
' Load and Clone rely on this when they copy into it with LineStyle2.Load instead of sharing the
' source's reference.
Option Strict On

Public Class RingViewPivotPointDisplaySettings
    Inherits PivotPointDisplaySettings

    ''' <summary>
    ''' Settings with pivot points hidden, no collar pivot lines and a default line style.
    ''' </summary>
    Public Sub New()
        Me.New(False)
    End Sub

    ''' <summary>
    ''' Settings with pivot points shown or hidden, no collar pivot lines and a default line style.
    ''' </summary>
    Public Sub New(showPivotPoints As Boolean)
        MyBase.New(showPivotPoints)
        _holecollarpivotlinestyle = New UUBase.Common.ObjectStyles.LineStyle2()
    End Sub

    Public Const PI_SHOW_HOLE_COLLAR_PIVOT_LINES As String = "ShowHoleCollarPivotLines"
    Dim _showholecollarpivotlines As Boolean
    Public Property ShowHoleCollarPivotLines As Boolean
        Get
            Return _showholecollarpivotlines
        End Get
        Set(value As Boolean)
            SetProperty(_showholecollarpivotlines, value, PI_SHOW_HOLE_COLLAR_PIVOT_LINES)
        End Set
    End Property

    Public Const PI_HOLE_COLLAR_PIVOT_LINE_STYLE As String = "HoleCollarPivotLineStyle"
    Dim _holecollarpivotlinestyle As UUBase.Common.ObjectStyles.LineStyle2

    Public Property HoleCollarPivotLineStyle As UUBase.Common.ObjectStyles.LineStyle2
        Get
            Return _holecollarpivotlinestyle
        End Get
        Set(value As UUBase.Common.ObjectStyles.LineStyle2)
            SetProperty(_holecollarpivotlinestyle, value, PI_HOLE_COLLAR_PIVOT_LINE_STYLE)
        End Set
    End Property

    Public Overloads Overrides Sub Load(item As UUBase.Common.Core.Interfaces.IBindableObject)
        ' Loading from itself is skipped. MyBase.Load runs for any other item, but the fields
        ' declared here are copied only when item is this type.
        If Object.ReferenceEquals(Me, item) = False Then

            MyBase.Load(item)
            Dim x = TryCast(item, RingViewPivotPointDisplaySettings)

            If x Is Nothing Then Exit Sub

            ' Fields are written directly, bypassing the setters. A single PropertyChanged follows
            ' in place of per-property events, and it carries the runtime type name rather than a
            ' property name.
            Me._showholecollarpivotlines = x.ShowHoleCollarPivotLines
            Me._holecollarpivotlinestyle.Load(x.HoleCollarPivotLineStyle)
            OnPropertyChanged(Me.GetType().Name)

        End If

    End Sub

    Public Overrides Function Clone() As UUBase.Common.Core.Interfaces.IBindableObject
        ' CType throws InvalidCastException unless MyBase.Clone returns an instance of this class.
        Dim x = CType(MyBase.Clone, RingViewPivotPointDisplaySettings)
        x._showholecollarpivotlines = Me.ShowHoleCollarPivotLines
        x._holecollarpivotlinestyle = New UUBase.Common.ObjectStyles.LineStyle2()
        x._holecollarpivotlinestyle.Load(Me.HoleCollarPivotLineStyle)
        Return x
    End Function

End Class
