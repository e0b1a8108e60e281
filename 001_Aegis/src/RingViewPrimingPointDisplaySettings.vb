' Holds how priming points are drawn in the ring view: which value drives their color, a fallback
' color and a primer scale. Each setter raises PropertyChanged only when the value actually
' changes, so bound controls refresh per edited field. Load copies another instance's values
' through those setters and then raises ValuesLoaded, while Clone and DefaultValue build fresh
' instances.
Imports calmeZo.Utilities
Imports UUBase.Common.Core.Attributes
Imports UUBase.Common.Core.Interfaces
Imports System.ComponentModel
Imports System.Drawing

Public Class RingViewPrimingPointDisplaySettings
    Implements INotifyPropertyChanged
    Implements IBindableObject

#Region "Events"
    Public Delegate Sub ValuesLoadedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' The ValuesLoaded event is raised every time the class is initialized / updated the values by a call to <c>Load()</c>.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ValuesLoaded As ValuesLoadedEventHandler

    ''' <summary>
    ''' Items of any other type are ignored without error. Because the copy goes through the
    ''' setters, one Load fires PropertyChanged for each field that differs, then a single
    ''' ValuesLoaded.
    ''' </summary>
    Public Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load
      Dim other = TryCast(item, RingViewPrimingPointDisplaySettings)
      If other IsNot Nothing Then
        ColorSetting = other.ColorSetting
        DefaultColor = other.DefaultColor
        PrimerScale = other.PrimerScale
        other = Nothing

        ' The event args are Nothing, so handlers must not read e.
        RaiseEvent ValuesLoaded(Me, Nothing)
      End If
    End Sub

#End Region

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
      RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Overloads Function Clone() As RingViewPrimingPointDisplaySettings
      ' Setters run on the new object before anyone can subscribe, so no PropertyChanged reaches
      ' outside code.
      Dim newObj As RingViewPrimingPointDisplaySettings = New RingViewPrimingPointDisplaySettings() With {.ColorSetting = Me.ColorSetting,
                                                                   .DefaultColor = Me.DefaultColor,.PrimerScale = Me.PrimerScale
                                                                   }
      Return newObj
    End Function

    Public Function CloneBindableObject() As UUBase.Common.Core.Interfaces.IBindableObject _
        Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
      Return Clone()
    End Function

#Region " Properties "
    ''' <summary>
    ''' The numbers are set explicitly, so each member keeps its integer value even if members are
    ''' reordered.
    ''' </summary>
    Public Enum ColorSettingEnum
      <LocalizableDescription("str_Primer1")> Primer = 0
      <LocalizableDescription("str_Detonator1")> Detonator = 1
      <LocalizableDescription("str_Leg_Length")> LegLength = 2
    End Enum

    Private _colorSetting As ColorSettingEnum
    Public Const PI_COLOR_SETTING As String = "ColorSetting"
    ''' <subject>0000305: change the primer color to your choice</subject>
    Public Property ColorSetting As ColorSettingEnum
      Get
        Return _colorSetting
      End Get
      Set(value As ColorSettingEnum)
        If value <> _colorSetting Then
          _colorSetting = value
          OnPropertyChanged(PI_COLOR_SETTING)
        End If
      End Set
    End Property

    Private _defaultColor As Color
    Public Const PI_DEFAULT_COLOR As String = "DefaultColor"
    Public Property DefaultColor As Color
      Get
        Return _defaultColor
      End Get
      Set(value As Color)
        ' Color equality also compares whether the color is named, so HotPink and a color built
        ' from the same ARGB value count as different and raise the event.
        If value <> _defaultColor Then
          _defaultColor = value
          OnPropertyChanged(PI_DEFAULT_COLOR)
        End If
      End Set
    End Property

    Private _primerScale As Double
    Public Const PI_PRIMER_SCALE As String = "PrimerScale"
    Public Property PrimerScale As Double
      Get
        Return _primerScale
      End Get
      Set(value As Double)
        ' Exact Double comparison: any difference, however small, is treated as a change.
        If value <> _primerScale Then
          _primerScale = value
          OnPropertyChanged(PI_PRIMER_SCALE)
        End If
      End Set
    End Property

#End Region

    ''' <summary>
    ''' Each call returns a new instance, so callers can change it without affecting later defaults.
    ''' </summary>
    Public Shared Function DefaultValue() As RingViewPrimingPointDisplaySettings
      Dim _value As New RingViewPrimingPointDisplaySettings
      With _value
        .ColorSetting = ColorSettingEnum.Primer
        .DefaultColor = Color.HotPink
        .PrimerScale = 2.0
      End With

      Return _value
    End Function
  End Class
