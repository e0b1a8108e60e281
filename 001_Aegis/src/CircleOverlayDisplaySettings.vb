' Holds the display options for a circle overlay: a list of circle settings, three flags, a
' highlight colour and a default line style. Each setter raises PropertyChanged only when it sees
' a value that differs from the stored one. Load copies another instance's values straight into
' the fields and then raises a single whole-object notification followed by ValuesLoaded. Clone
' builds an independent copy in which every circle is cloned, and Equals compares all six values,
' checking the circles in order.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Public Class CircleOverlayDisplaySettings
  Implements IBindableObject

  Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

  Public Sub OnPropertyChanged(ByVal property_str As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
  End Sub

  Private _Circles As List(Of CircleSettings)
  Public Const PI_CIRCLES As String = "Circles"
  Public Property Circles As List(Of CircleSettings)
    Get
      ' The getter lazily creates an empty list, so Load, Clone and Equals can use Circles without
      ' a Nothing check.
      If _Circles Is Nothing Then _Circles = New List(Of CircleSettings)
      Return _Circles
    End Get
    Set(ByVal value As List(Of CircleSettings))
      ' This is the shared two-argument Equals, which compares the lists by reference, so
      ' assigning a different list with the same contents still raises PropertyChanged.
      If Not Equals(value, _Circles) Then
        _Circles = value
        OnPropertyChanged(NameOf(CircleOverlayDisplaySettings.Circles))
      End If
    End Set
  End Property

  Private _DrawCirclesForAllElements As Boolean
  Public Const PI_DRAW_CIRCLES_FOR_ALL_ELEMENTS As String = "DrawCirclesForAllElements"
  Public Property DrawCirclesForAllElements As Boolean
    Get
      Return _DrawCirclesForAllElements
    End Get
    Set(ByVal value As Boolean)
      If value <> _DrawCirclesForAllElements Then
        _DrawCirclesForAllElements = value
        OnPropertyChanged(NameOf(CircleOverlayDisplaySettings.DrawCirclesForAllElements))
      End If
    End Set
  End Property

  Private _ShowSpacingCircle As Boolean
  Public Const PI_SHOW_SPACING_CIRCLE As String = "ShowSpacingCircle"
  Public Property ShowSpacingCircle As Boolean
    Get
      Return _ShowSpacingCircle
    End Get
    Set(ByVal value As Boolean)
      If value <> _ShowSpacingCircle Then
        _ShowSpacingCircle = value
        OnPropertyChanged(NameOf(CircleOverlayDisplaySettings.ShowSpacingCircle))
      End If
    End Set
  End Property

  Private _ShowSelectedHighlight As Boolean
  Public Const PI_SHOW_SELECTED_HIGHLIGHT As String = "ShowSelectedHighlight"
  Public Property ShowSelectedHighlight As Boolean
    Get
      Return _ShowSelectedHighlight
    End Get
    Set(ByVal value As Boolean)
      If Not Equals(value, _ShowSelectedHighlight) Then
        _ShowSelectedHighlight = value
        OnPropertyChanged(NameOf(CircleOverlayDisplaySettings.ShowSelectedHighlight))
      End If
    End Set
  End Property

  Private _HighlightColor As Color
  Public Const PI_HIGHLIGHT_COLOR As String = "HighlightColor"
  Public Property HighlightColor As Color
    Get
      Return _HighlightColor
    End Get
    Set(ByVal value As Color)
      If Not Equals(value, _HighlightColor) Then
        _HighlightColor = Color.FromArgb(255, value)
        OnPropertyChanged(NameOf(CircleOverlayDisplaySettings.HighlightColor))
      End If
    End Set
  End Property

  Private _DefaultCircleStyle As UUBase.Common.ObjectStyles.LineStyle2
  Public Const PI_DEFAULT_CIRCLE_SETTINGS As String = "DefaultCircleStyle"
  Public Property DefaultCircleStyle As UUBase.Common.ObjectStyles.LineStyle2
    Get
      Return _DefaultCircleStyle
    End Get
    Set(ByVal value As UUBase.Common.ObjectStyles.LineStyle2)
      If Not Equals(value, _DefaultCircleStyle) Then
        _DefaultCircleStyle = value
        OnPropertyChanged(NameOf(CircleOverlayDisplaySettings.DefaultCircleStyle))
      End If
    End Set
  End Property


  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Me Is obj Then Return True
    ' The types must match exactly, so an instance of a derived type is never equal to this one.
    If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then Return False

    Dim css As CircleOverlayDisplaySettings = obj

    ' SequenceEqual is order-sensitive and uses the circles' own Equals.
    If Not Circles.SequenceEqual(css.Circles) Then Return False
    If DrawCirclesForAllElements <> css.DrawCirclesForAllElements Then Return False
    If ShowSpacingCircle <> css.ShowSpacingCircle Then Return False
    If ShowSelectedHighlight <> css.ShowSelectedHighlight Then Return False
    If HighlightColor <> css.HighlightColor Then Return False
    If Not Equals(DefaultCircleStyle, css.DefaultCircleStyle) Then Return False

    Return True
  End Function

  Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
    ' Loading from itself or from a different type does nothing and raises no events.
    If Not Object.ReferenceEquals(Me, settings) AndAlso TypeOf settings Is CircleOverlayDisplaySettings Then
      Dim cds As CircleOverlayDisplaySettings = settings
      _DrawCirclesForAllElements = cds.DrawCirclesForAllElements
      _ShowSpacingCircle = cds.ShowSpacingCircle
      _ShowSelectedHighlight = cds.ShowSelectedHighlight
      _HighlightColor = cds.HighlightColor
      ' The style is loaded into the existing style object rather than replaced, so any reference
      ' to it that is already held stays valid.
      _DefaultCircleStyle.Load(cds.DefaultCircleStyle)
      Circles.Clear()
      ' AddRange adds the source's circle elements themselves, not clones of them.
      Circles.AddRange(cds.Circles)
      ' The property name passed here is the type name, so listeners must treat this event as a
      ' change to the whole object.
      OnPropertyChanged(Me.GetType.Name)
      RaiseEvent ValuesLoaded(Me, New EventArgs)
    End If
  End Sub

  Public Event ValuesLoaded(ByVal sender As Object, ByVal e As EventArgs)

  ''' <summary>
  ''' The interface Clone is satisfied by returning the typed Clone.
  ''' </summary>
  Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
    Return Clone()
  End Function

  Public Function Clone() As CircleOverlayDisplaySettings
    ' The initializer sets fields directly, so building the copy raises no events on it.
    Dim cods As New CircleOverlayDisplaySettings With {
       ._DrawCirclesForAllElements = DrawCirclesForAllElements,
       ._ShowSpacingCircle = ShowSpacingCircle,
       ._ShowSelectedHighlight = ShowSelectedHighlight,
       ._HighlightColor = HighlightColor}
    cods._DefaultCircleStyle.Load(DefaultCircleStyle)

    ' Each circle is cloned, so edits to the copy's circles do not reach this instance.
    For Each cs In Circles
      cods.Circles.Add(cs.Clone())
    Next
    Return cods
  End Function

End Class
