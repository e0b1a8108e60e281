' Shows the values of an enum type as a drop-down of ButtonItems, each captioned with its
' localized description and tagged with the enum value. Setting the enum type or the excluded list
' rebuilds the items through PopulateList. SelectedEnumValue maps between the selected item and
' its tagged value and raises PropertyChanged for binding. Initialize sets the text index, then
' the type, then the starting value.
Imports DevComponents.DotNetBar
Imports UUBase
Imports System.ComponentModel
<LicenseProvider(GetType(ControlLicenseProvider))>
Public Class EnumerationComboBox
  Inherits AegisComboBox
  Implements INotifyPropertyChanged

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
  Private _int_locale_text_idx As Integer
  Private _enum_excluded As List(Of [Enum])
  Private _enum_type As Type

  Public Const PI_SELECTED_ENUM_VALUE As String = "SelectedEnumValue"

  ''' <summary>
  ''' Validates the license once for the type, before any instance is created.
  ''' </summary>
  Shared Sub New()
    LicenseManager.Validate(GetType(EnumerationComboBox))
  End Sub

#Region "Methods"

  Public Sub OnPropertyChanged(ByVal str As String)

    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))

  End Sub

  ''' <summary>
  ''' The text index is stored before EnumerationType is set, so a new type repopulates with the new
  ''' index. For the same type the setter skips repopulating, so rebuild_texts forces it when only
  ''' the index differs.
  ''' </summary>
  Public Sub Initialize(ByVal enum_type As Type, ByVal initial_value As [Enum], Optional ByVal indexLocalizedText As Integer = 0)

    Dim rebuild_texts As Boolean = enum_type Is Me._enum_type AndAlso indexLocalizedText <> Me._int_locale_text_idx
    Me._int_locale_text_idx = indexLocalizedText

    Me.EnumerationType = enum_type
    If rebuild_texts Then Me.PopulateList()

    Me.SelectedEnumValue = initial_value

  End Sub

#End Region

#Region "Methods - Private"

  Private Sub PopulateList()

    Me.Items.Clear()

    If Not Me._enum_type Is Nothing Then

      For Each en In System.Enum.GetValues(Me._enum_type)

        If TypeOf en Is [Enum] Then

          ' Contains uses the boxed enum's Equals, so an excluded entry must match both the type
          ' and the value.
          If Not Me._enum_excluded Is Nothing AndAlso Me._enum_excluded.Count > 0 AndAlso Me._enum_excluded.Contains(en) Then Continue For

          Dim text As String = LocalizableDescriptionAttribute.GetEnumDescription(en, Me._int_locale_text_idx)

          Me.Items.Add(New DevComponents.DotNetBar.ButtonItem(text, text) With {.Tag = en})
        End If
      Next
    End If
  End Sub

  Private Function GetEnumValue(ByVal e As Object) As [Enum]
    Return TryCast(CType(e, DevComponents.DotNetBar.ButtonItem).Tag, [Enum])
  End Function

#End Region

#Region "Properties"

  Property ExcludedEnums As List(Of [Enum])
    Get
      Return Me._enum_excluded
    End Get
    Set(ByVal value As List(Of [Enum]))
      ' Compared by reference, so changing the same list in place leaves the items unchanged until
      ' a different list is assigned.
      If Not Me._enum_excluded Is value Then
        Me._enum_excluded = value

        Me.PopulateList()
      End If
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property EnumerationType As Type
    Get
      Return Me._enum_type
    End Get
    Set(ByVal value As Type)
      If Not value Is Me._enum_type Then

        Me._enum_type = value

        Me.PopulateList()
      End If
    End Set
  End Property

  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property SelectedEnumValue As [Enum]
    Get
      If Not Me.SelectedItem Is Nothing Then
        Return Me.GetEnumValue(Me.SelectedItem)
      End If

      Return Nothing
    End Get
    Set(ByVal value As [Enum])

      ' No event is raised when the value is already selected. Otherwise PropertyChanged fires
      ' after the scan even if no item matches, and the previous selection then stays.
      If Not Me.SelectedItem Is Nothing AndAlso Object.Equals(Me.GetEnumValue(Me.SelectedItem), value) Then
        Return
      End If

      For Each b In Me.Items

        Dim _enum As [Enum] = Me.GetEnumValue(b)

        If Not _enum Is Nothing Then
          If Object.Equals(_enum, value) Then
            Me.SelectedItem = CType(b, DevComponents.DotNetBar.ButtonItem)
          End If
        End If
      Next

      Me.OnPropertyChanged(PI_SELECTED_ENUM_VALUE)
    End Set
  End Property

  Public ReadOnly Property SelectedLocalizedEnumName As String
    Get
      Return LocalizableDescriptionAttribute.GetEnumDescription(Me.SelectedEnumValue, Me._int_locale_text_idx)
    End Get
  End Property

  Public ReadOnly Property SelectedNonLocalizedEnumName As String
    Get
      ' Needs a selection, since SelectedEnumValue returns Nothing when no item is selected.
      Return Me.SelectedEnumValue.ToString()
    End Get
  End Property

#End Region

End Class
