' Runs licence-related events on the main form through the shared Connection step, which calls
' changemaintxt when a licence is already present and otherwise awaits the licence manager's
' validation. CheckLicense then notifies the licence manager, and completeModuleLoad shows the
' main panel once if a module load is pending.
Imports Aegis.Licensing.Managers

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Private Async Sub CheckLicense(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Await Connection()

        ' Runs only after Connection has completed, and passes Nothing for both the sender and the
        ' event arguments.
        AegisLicenseManager.MilarexVulcanLicenseManager.LicenseConfigured(Nothing, Nothing)
    End Sub

    Private Async Sub completeModuleLoad(sender As Object, e As EventArgs)
        Await Connection()

        If Me.m_ModuleLoadPending Then
            ' Cleared before the panel is shown, so a later call finds it False and does not show
            ' the panel again.
            Me.m_ModuleLoadPending = False

            Me.ShowMainPanel(True, False)
        End If
    End Sub

    Private Async Function Connection() As Task
        ' If GlobalSettings itself is Nothing, the ?. expression yields Nothing, so the validation
        ' branch runs.
        If GlobalSettings?.License IsNot Nothing Then
            changemaintxt()
        Else
            Await AegisLicenseManager.ValidateLicenseState()
        End If
    End Function

    Private Async Sub changeConnection(sender As Object, e As EventArgs) Handles btn_read_only.Click
        Logger.Debug(My.Resources.uu20157271428a77)
        Await Me.Btn_read_only_ClickAsync(False)
        Logger.Debug(My.Resources.uu20157281520c27)
    End Sub

    Private Async Sub ModulChange(sender As Object, e As EventArgs) Handles btn_automatically_on_startup.Click
        Logger.Debug("")
        ' Same flow as changeConnection, except that it passes True instead of False.
        Await Me.Btn_read_only_ClickAsync(True)
        Logger.Debug(My.Resources.uu20157281520c27)
    End Sub

    ''' <summary>Set while the modules wait for the licence check before the main panel is shown.</summary>
    Private m_ModuleLoadPending As Boolean

    ''' <summary>The main window is shown or hidden, and brought to the front when asked.</summary>
    Private Sub ShowMainPanel(visible As Boolean, activate As Boolean)
        Me.Visible = visible
        ' The activate flag has no effect when the window is being hidden.
        If visible AndAlso activate Then Me.Activate()
    End Sub

End Class
