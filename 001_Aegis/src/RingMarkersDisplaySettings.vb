' Holds the adjustable look of ring markers: four line styles for unedited, edited, surveyed and
' selected rings, a flag for whether the selected ring uses its own style, and three scales for
' the look-direction prongs and arrow caps. Each setter stores a value and raises PropertyChanged
' only when the value differs under that setter's own comparison. Clone and Load copy all eight
' settings between instances through the IBindableObject contract, cloning the styles rather than
' assigning them directly.
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles
Imports UUBase.Extensions
Imports System.Drawing

Public Class RingMarkersDisplaySettings
  Implements System.ComponentModel.INotifyPropertyChanged
  Implements IBindableObject

  Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

  ''' <summary>
  ''' Raises the PropertyChanged event.
  ''' </summary>
  ''' <param name="property_str">String Representation of the Property</param>
  Public Sub OnPropertyChanged(ByVal property_str As String)

    ' Raised with the given name; the setters pass literals that match the PI_ constants, so
    ' listeners can compare against those constants.
    RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(property_str))

  End Sub
  Private _mUneditedColor As LineStyle2
  ''' <summary>
  ''' Each PI_ constant names its property as a string and has to stay in step with the literal
  ''' passed to OnPropertyChanged if the property is renamed.
  ''' </summary>
  Public Const PI_UNEDITED_RING_STYLE As String = "UneditedRingStyle"
  Public Property UneditedRingStyle As LineStyle2

    Get
      ' The default (blue, width 2, solid) is written straight to the field on first read, so no
      ' PropertyChanged is raised; the edited (red) and surveyed (green) defaults work the same
      ' way.
      If _mUneditedColor Is Nothing Then
        _mUneditedColor = New LineStyle2(Color.Blue, 2, Drawing2D.DashStyle.Solid)
      End If
      Return _mUneditedColor
    End Get
    Set(value As LineStyle2)

      ' Compared by reference, so assigning an equal but distinct style still notifies; the edited
      ' and surveyed setters do the same.
      If Not _mUneditedColor Is value Then
        _mUneditedColor = value

        OnPropertyChanged("UneditedRingStyle")

      End If


    End Set
  End Property

  Private _mEditedColor As LineStyle2
  Public Const PI_EDITED_RING_STYLE As String = "EditedRingStyle"
  Public Property EditedRingStyle As LineStyle2

    Get
      If _mEditedColor Is Nothing Then
        _mEditedColor = New LineStyle2(Color.Red, 2, Drawing2D.DashStyle.Solid)
      End If
      Return _mEditedColor
    End Get

    Set(value As LineStyle2)

      If Not _mEditedColor Is value Then
        _mEditedColor = value

        OnPropertyChanged("EditedRingStyle")

      End If

    End Set

  End Property

  Private _mSurveyedColor As LineStyle2
  Public Const PI_SURVEYED_RING_STYLE As String = "SurveyedRingStyle"
  Public Property SurveyedRingStyle As LineStyle2

    Get
      If _mSurveyedColor Is Nothing Then
        _mSurveyedColor = New LineStyle2(Color.Green, 2, Drawing2D.DashStyle.Solid)
      End If
      Return _mSurveyedColor
    End Get

    Set(value As LineStyle2)

      If Not _mSurveyedColor Is value Then
        _mSurveyedColor = value

        OnPropertyChanged("SurveyedRingStyle")

      End If

    End Set

  End Property

  Private m_SelectedRingStyle As LineStyle2
  Public Const PI_SELECTED_RING_STYLE As String = "SelectedRingStyle"
  Public Property SelectedRingStyle As LineStyle2
    Get
      If m_SelectedRingStyle Is Nothing Then
        ' Unlike the other three styles, this default (black, width 2, solid) goes through the
        ' setter, so the first read raises PropertyChanged for SelectedRingStyle.
        Me.SelectedRingStyle = New LineStyle2(Color.Black, 2, Drawing2D.DashStyle.Solid)
      End If
      Return m_SelectedRingStyle
    End Get
    Set(value As LineStyle2)

      ' Object.Equals is used here, so a distinct style that LineStyle2's own Equals, if it
      ' defines one, judges equal raises no event.
      If Not Equals(m_SelectedRingStyle, value) Then
        m_SelectedRingStyle = value
        OnPropertyChanged("SelectedRingStyle")
      End If

    End Set
  End Property

  Private m_isSelectedRingLineDisplayedDifferently As Boolean
  Public Const PI_IS_SELECTED_RING_A_DIFFERENT_STYLE As String = "isSelectedRingDisplayedDifferently"
  Public Property isSelectedRingDisplayedDifferently As Boolean
    Get
      ' Defaults to False, so Draw uses the selected style only after this is turned on.
      Return m_isSelectedRingLineDisplayedDifferently
    End Get
    Set(ByVal value As Boolean)

      If m_isSelectedRingLineDisplayedDifferently <> value Then
        m_isSelectedRingLineDisplayedDifferently = value
        OnPropertyChanged("isSelectedRingDisplayedDifferently")
      End If

    End Set
  End Property

  ''' <summary>
  ''' The three scales default to 0; while LookDirectionLineScale is 0 the prongs drawn by
  ''' RingMarkers have zero length.
  ''' </summary>
  Private m_lookDirectionLineScale As Double
  Public Const PI_LOOK_DIRECTION_LINE_SCALE As String = "LookDirectionLineScale"
  Public Property LookDirectionLineScale As Double
    Get
      Return m_lookDirectionLineScale
    End Get
    Set(value As Double)

      ' Compared through EffectivelyEquals with 0.00001, so a change it reports as equal is
      ' neither stored nor notified; the arrow scale and flatness setters follow the same rule.
      If Not m_lookDirectionLineScale.EffectivelyEquals(value, 0.00001) Then
        m_lookDirectionLineScale = value
        OnPropertyChanged("LookDirectionLineScale")
      End If

    End Set
  End Property

  Private m_lookDirectionArrowScale As Double
  Public Const PI_LOOK_DIRECTION_ARROW_SCALE As String = "LookDirectionArrowScale"
  Public Property LookDirectionArrowScale As Double
    Get
      Return m_lookDirectionArrowScale
    End Get
    Set(ByVal value As Double)

      If Not m_lookDirectionArrowScale.EffectivelyEquals(value, 0.00001) Then
        m_lookDirectionArrowScale = value
        OnPropertyChanged("LookDirectionArrowScale")
      End If

    End Set
  End Property

  Private m_lookDirectionArrowFlatness As Double
  Public Const PI_LOOK_DIRECTION_ARROW_FLATNESS As String = "LookDirectionArrowFlatness"
  Public Property LookDirectionArrowFlatness As Double
    Get
      Return m_lookDirectionArrowFlatness
    End Get
    Set(ByVal value As Double)

      If Not m_lookDirectionArrowFlatness.EffectivelyEquals(value, 0.00001) Then
        m_lookDirectionArrowFlatness = value
        OnPropertyChanged("LookDirectionArrowFlatness")
      End If

    End Set
  End Property

  ''' <summary>
  ''' IBindableObject.Clone entry point; it hands back the typed Clone as the interface.
  ''' </summary>
  Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
    Return Me.Clone
  End Function

  Public Function Clone() As RingMarkersDisplaySettings
    ' Each style is cloned and assigned through the new instance's setters. Reading this
    ' instance's style getters first creates any missing defaults here, and a missing selected
    ' style also raises an event on this instance.
    Dim msd As New RingMarkersDisplaySettings
    With msd
      .EditedRingStyle = Me.EditedRingStyle.Clone
      .SelectedRingStyle = Me.SelectedRingStyle.Clone
      .SurveyedRingStyle = Me.SurveyedRingStyle.Clone
      .UneditedRingStyle = Me.UneditedRingStyle.Clone
      .isSelectedRingDisplayedDifferently = Me.isSelectedRingDisplayedDifferently
      .LookDirectionArrowFlatness = Me.LookDirectionArrowFlatness
      .LookDirectionArrowScale = Me.LookDirectionArrowScale
      .LookDirectionLineScale = Me.LookDirectionLineScale
    End With
    Return msd
  End Function

  Public Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load
    ' Anything that isn't a RingMarkersDisplaySettings, Nothing included, is ignored without
    ' error.
    Dim msd As RingMarkersDisplaySettings = TryCast(item, RingMarkersDisplaySettings)

    If Not msd Is Nothing Then
      ' Values go through this instance's setters, so subscribers hear of each property the
      ' setter's test finds changed.
      Me.EditedRingStyle = msd.EditedRingStyle.Clone
      Me.SelectedRingStyle = msd.SelectedRingStyle.Clone
      Me.SurveyedRingStyle = msd.SurveyedRingStyle.Clone
      Me.UneditedRingStyle = msd.UneditedRingStyle.Clone
      Me.isSelectedRingDisplayedDifferently = msd.isSelectedRingDisplayedDifferently

      Me.LookDirectionArrowFlatness = msd.LookDirectionArrowFlatness
      Me.LookDirectionArrowScale = msd.LookDirectionArrowScale
      Me.LookDirectionLineScale = msd.LookDirectionLineScale
    End If

  End Sub
End Class
