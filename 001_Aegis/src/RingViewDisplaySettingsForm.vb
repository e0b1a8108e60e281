' Dialog that edits one ring set's ring view display settings and moves values to and from the
' shared defaults in GlobalSettings.DefaultObjectSettings. The constructors hand the edited object
' to a settings section that is added to the sub-sections. The three buttons only call Load,
' copying between the edited object and the defaults object in place.
#Region " Imports "

Imports calmeZo.GlobalResources.Localization
Imports System.Windows.Forms
Imports DevComponents.DotNetBar

#End Region

Partial Public Class RingViewDisplaySettingsForm

#Region "Fields"
  ''' <summary>
  ''' Same instance the caller passed in; the buttons update it in place through Load rather than
  ''' replacing it.
  ''' </summary>
  Private _values As RingViewDisplaySettings
#End Region

  ''' <summary>The ring view's settings of a ring set, edited in their pages.</summary>
  Public Sub New(gs As GlobalSettings, values As RingViewDisplaySettings)
    Me.New(gs, values, New RingViewDisplaySettingsSection(gs, values))
  End Sub

  ''' <summary>
  ''' Lets a caller supply a pre-built section and keep a reference to its nodes, as the factory
  ''' below does.
  ''' </summary>
  Public Sub New(gs As GlobalSettings, values As RingViewDisplaySettings, section As RingViewDisplaySettingsSection)
    MyBase.New(gs)
    InitializeComponent()
    _values = values
    _subSections.Add(section)
    AddControls()
  End Sub

  Private Sub GlobalSettingsValuesChage(ByVal s As Object, ByVal ev As EventArgs) Handles btn_reset_to_defaults.Click
    If _global IsNot Nothing AndAlso _values IsNot Nothing Then _values.Load(GlobalSettings.DefaultObjectSettings.Ringset.RingViewDisplaySettings)
  End Sub

  Private Sub SaveToDefaultsHandler(ByVal s As Object, ByVal ev As EventArgs) Handles btn_save_to_defaults.Click
    If _values IsNot Nothing AndAlso _global IsNot Nothing Then
      GlobalSettings.DefaultObjectSettings.Ringset.RingViewDisplaySettings.Load(Me._values)
    End If
  End Sub

  Private Sub Delete_Default_SettingsHandler(ByVal s As Object, ByVal ev As EventArgs) Handles btn_delete_default_settings.Click
    If _values IsNot Nothing AndAlso _global IsNot Nothing Then
      Dim messagetext As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified1

      ' Button2 makes No the default choice.
      If MessageBox.Show(Me, messagetext, My.Resources.UI_Strings.str_Delete_Defaults, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
        ' The defaults are replaced by a freshly constructed settings object, then copied into the
        ' edited values, so both end up holding that new object's values.
        GlobalSettings.DefaultObjectSettings.Ringset.RingViewDisplaySettings.Load(New RingViewDisplaySettings)
        Me._values.Load(GlobalSettings.DefaultObjectSettings.Ringset.RingViewDisplaySettings)
      End If
    End If
  End Sub

  Public Shared Function CreateCircleOverlaySettingsForm(gs As GlobalSettings, ring_view_display_settings As RingViewDisplaySettings) As RingViewDisplaySettingsForm
    Dim RingViewSection As New RingViewDisplaySettingsSection(gs, ring_view_display_settings)
    Dim frm = New RingViewDisplaySettingsForm(gs, ring_view_display_settings, RingViewSection)
    ' Preselects the circle overlay node so the dialog opens on that page.
    frm.AdvTree1.SelectedNode = RingViewSection.CircleOverlaySettingsNode
    Return frm
  End Function

End Class
