' Holds the display settings for the hole ID and hole blasts labels of a ringset: two text styles,
' two label positions and two visibility flags. Each setter stores a new value and raises
' PropertyChanged with its matching PI_ constant only when the value differs, so bound views
' refresh only on real changes. Both text styles are created on first read with defaults. Clone
' builds a separate copy with cloned styles. Load copies values into this instance and keeps its
' own style objects, so anything bound to those styles stays attached.
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles
Imports System.Drawing

Public Class RingsetHoleAndBlastLabelsDisplaySettings
    Implements INotifyPropertyChanged
    Implements IBindableObject
#Region "PropertyChanged Handling"

    ''' <summary>
    ''' Raised with the property's PI_ constant string, so listeners can compare the event's name
    ''' against these constants instead of literal text.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub
#End Region

#Region "Properties"

    Private m_holeIDTextStyle As TextStyle
    Public Const PI_HOLE_ID_TEXT_STYLE As String = "HoleIDTextStyle"
    ''' <summary>
    ''' Formatting for hole ID label.
    ''' </summary>
    Public Property HoleIDTextStyle() As TextStyle
        Get
            ' The default is assigned through the setter, not the field, so the first read of an
            ' unset style also raises PropertyChanged for HoleIDTextStyle.
            If m_holeIDTextStyle Is Nothing Then
                Me.HoleIDTextStyle() = New TextStyle() With {
                    .TextColor = Color.Black,
                    .FontSize = 12.0F
                }
            End If

            Return m_holeIDTextStyle
        End Get
        Set(ByVal Value As TextStyle)
            ' Uses the shared Object.Equals, so a null value and TextStyle's own equality are both
            ' handled. Assigning a style equal to the current one raises no event.
            If Not Equals(Value, m_holeIDTextStyle) Then
                m_holeIDTextStyle = Value
                OnPropertyChanged(PI_HOLE_ID_TEXT_STYLE)
            End If

        End Set
    End Property

    Private m_holeBlastsTextStyle As TextStyle
    Public Const PI_HOLE_BLASTS_TEXT_STYLE As String = "HoleBlastsTextStyle"
    ''' <summary>
    ''' Formatting for Hole Blasts Label.
    ''' </summary>
    Public Property HoleBlastsTextStyle() As TextStyle
        Get
            If m_holeBlastsTextStyle Is Nothing Then
                ' The blasts label defaults to a smaller 8-point black font, against 12 points for
                ' the hole ID. As with the ID style, this goes through the setter and raises
                ' PropertyChanged on first read.
                Me.HoleBlastsTextStyle() = New TextStyle() With {
                    .TextColor = Color.Black,
                    .FontSize = 8.0F
                }
            End If

            Return m_holeBlastsTextStyle
        End Get
        Set(ByVal Value As TextStyle)
            If Not Equals(Value, m_holeBlastsTextStyle) Then
                m_holeBlastsTextStyle = Value
                OnPropertyChanged(PI_HOLE_BLASTS_TEXT_STYLE)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Left unset, this holds the enum's first member, Inside, which is also the default for
    ''' BlastsLabelPosition.
    ''' </summary>
    Private m_holeLabelPosition As LabelPosition
    Public Const PI_HOLE_LABEL_POSITION As String = "HoleLabelPosition"
    ''' <summary>
    ''' Text position relative to hole.
    ''' </summary>
    Public Property HoleLabelPosition() As LabelPosition
        Get
            Return m_holeLabelPosition
        End Get
        Set(ByVal Value As LabelPosition)
            If m_holeLabelPosition <> Value Then
                m_holeLabelPosition = Value
                OnPropertyChanged(PI_HOLE_LABEL_POSITION)
            End If
        End Set
    End Property

    Private m_blastsLabelPosition As LabelPosition
    Public Const PI_BLAST_LABEL_POSITION As String = "BlastsLabelPosition"
    ''' <summary>
    ''' Text position relative to hole blasts.
    ''' </summary>
    Public Property BlastsLabelPosition() As LabelPosition
        Get
            Return m_blastsLabelPosition
        End Get
        Set(ByVal Value As LabelPosition)
            If m_blastsLabelPosition <> Value Then
                m_blastsLabelPosition = Value
                OnPropertyChanged(PI_BLAST_LABEL_POSITION)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so no hole ID labels are shown until this is turned on. ShowBlastsLabel
    ''' behaves the same way.
    ''' </summary>
    Private m_showHoleIDLabel As Boolean
    Public Const PI_SHOW_HOLE_ID_LABEL As String = "ShowHoleIDLabel"
    ''' <summary>
    ''' Indicates whether or not to display hole ID labels.
    ''' </summary>
    Public Property ShowHoleIDLabel() As Boolean
        Get
            Return m_showHoleIDLabel
        End Get
        Set(ByVal Value As Boolean)
            If (Not Object.Equals(Value, m_showHoleIDLabel)) Then
                m_showHoleIDLabel = Value
                OnPropertyChanged(PI_SHOW_HOLE_ID_LABEL)
            End If

        End Set
    End Property

    Private m_showBlastsLabel As Boolean
    Public Const PI_SHOW_BLASTS_LABEL As String = "ShowBlastsLabel"
    ''' <summary>
    ''' Indicates whether or not to display hole blasts label for hole blasts.
    ''' </summary>
    Public Property ShowBlastsLabel() As Boolean
        Get
            Return m_showBlastsLabel
        End Get
        Set(ByVal Value As Boolean)
            If (Not Object.Equals(Value, m_showBlastsLabel)) Then
                m_showBlastsLabel = Value
                OnPropertyChanged(PI_SHOW_BLASTS_LABEL)
            End If

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Reads the styles through their getters, so missing styles on the source are created with
    ''' defaults, raising events on the source, before they are cloned. The bare ShowHoleIDLabel and
    ''' ShowBlastsLabel in the initializer refer to this instance's values, not the new object's.
    ''' </summary>
    Public Function Clone() As RingsetHoleAndBlastLabelsDisplaySettings
        Return New RingsetHoleAndBlastLabelsDisplaySettings With {
            .HoleBlastsTextStyle = Me.HoleBlastsTextStyle.Clone(),
            .HoleIDTextStyle = Me.HoleIDTextStyle.Clone,
            .HoleLabelPosition = Me.HoleLabelPosition,
            .BlastsLabelPosition = Me.BlastsLabelPosition,
            .ShowHoleIDLabel = ShowHoleIDLabel,
            .ShowBlastsLabel = ShowBlastsLabel
        }
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' An item that is not this type is ignored without error.
    ''' </summary>
    Public Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load
        Dim labelSettings = TryCast(item, RingsetHoleAndBlastLabelsDisplaySettings)
        If labelSettings IsNot Nothing Then
            ' Copies into the existing style objects with TextStyle.Load rather than replacing
            ' references, so no style-changed event fires here. The remaining properties use their
            ' setters and raise events only for values that differ.
            Me.HoleBlastsTextStyle.Load(labelSettings.HoleBlastsTextStyle)
            Me.HoleIDTextStyle.Load(labelSettings.HoleIDTextStyle)
            Me.HoleLabelPosition = labelSettings.HoleLabelPosition
            Me.BlastsLabelPosition = labelSettings.BlastsLabelPosition
            Me.ShowHoleIDLabel = labelSettings.ShowHoleIDLabel
            Me.ShowBlastsLabel = labelSettings.ShowBlastsLabel
        End If
    End Sub

    ''' <summary>
    ''' The type converter shows each member by its localized description key, for example Below as
    ''' the text for str_Below_hole, rather than by the member name.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum LabelPosition
        <LocalizableDescription("str_Inside_hole")>
        Inside
        <LocalizableDescription("str_Below_hole")>
        Below
        <LocalizableDescription("str_Above_hole")>
        Above
        <LocalizableDescription("str_Right_of_hole")>
        Right
        <LocalizableDescription("str_Left_of_hole")>
        Left
    End Enum

End Class
