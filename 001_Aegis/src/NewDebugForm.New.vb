Imports DevComponents.DotNetBar
Imports UU_CAD

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The debugging window of the main form (its Debug button): the tools work on the program's
    ''' settings, its state manager, viewport and repository. The group headers are written in bold
    ''' (top level) and italic (nested); the tool groups of the pieces in the build are put into the
    ''' debug panel.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, stateManager As StateManager, cadViewport As CADViewportControl, repository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService)
        MyBase.New(globalSettings)
        InitializeComponent()
        m_stateManager = stateManager
        m_viewport = cadViewport
        m_repositoryService = repository
        topGroupFont = New Font(Font, FontStyle.Bold)
        nestedGroupFont = New Font(Font, FontStyle.Italic)
        debugGroups = New Dictionary(Of String, List(Of BaseItem))
        ' The toolbar's dock button (checked in the designer) sets whether tool forms dock.
        m_autoDockForms = btn_dock_forms.Checked
        AddDrawingsGroup()
        AddLicensingTestButtons()
        AddGroupsToPanel()
    End Sub

    ''' <summary>
    ''' The dock button: whether tool forms open docked in the preview panel (qty) rather than as their
    ''' own windows. Turned off, a docked form is shown as its own window again (UndockPreviewForm).
    ''' </summary>
    Private Sub btn_dock_forms_CheckedChanged(sender As Object, e As EventArgs) Handles btn_dock_forms.CheckedChanged
        If btn_dock_forms.Checked <> m_autoDockForms Then
            m_autoDockForms = btn_dock_forms.Checked
            If Not m_autoDockForms Then
                UndockPreviewForm()
            End If
            Me.OnPropertyChanged(PI_AUTO_DOCK_FORMS)
        End If
    End Sub

    ''' <summary>Pull: the form docked in the preview panel opens as its own window again (UndockPreviewForm); the debug window stays.</summary>
    Private Sub btn_pull_form_no_close_Click(sender As Object, e As EventArgs) Handles btn_pull_form_no_close.Click
        UndockPreviewForm()
    End Sub

    ''' <summary>Pull and close: the docked form opens as its own window again and the debug window closes.</summary>
    Private Sub btn_pull_n_close_Click(sender As Object, e As EventArgs) Handles btn_pull_n_close.Click
        UndockPreviewForm()
        Close()
    End Sub

End Class
