' Lets the user choose how to reach a licensing server (by network name, by IP address, or the
' locally recorded server), fills the host and port fields from stored settings, and probes the
' chosen host with a health check. Configure must run first. It sets up the server-type combo box,
' shows the matching panel, and caches the local server address and port from the server settings
' database when that file exists. Changing the combo selection swaps the visible panel and refills
' host and port from that cache or from the shared settings. ScanButton_Click reads the host and
' port for the current ServerType, runs the health check off the UI thread, updates the labels,
' and raises HostFound or HostNotFound.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors
Imports calmeZo.Licensing.Api.Models
Imports calmeZo.Licensing.Client.Services
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Common.Extensions

Public Class FindServerControlStep

    Private Shared _logger As Serilog.ILogger
    ''' <summary>
    ''' Created lazily on first access and shared by every instance of the class.
    ''' </summary>
    Private Shared ReadOnly Property Logger As Serilog.ILogger
        Get
            If _logger Is Nothing Then
                _logger = calmeZo.Utilities.Logging.LogManager.GetLogger(Of FindServerControlStep)()
            End If
            Return _logger
        End Get
    End Property
    Public Event HostFound As EventHandler(Of calmeZo.Licensing.Api.Models.HealthCheck)
    Public Event HostNotFound As EventHandler

    ''' <summary>
    ''' Holds the result of the latest successful scan and is what HostFound passes on.
    ''' </summary>
    Private _healtCheck As HealthCheck
    ''' <summary>
    ''' Configure sets this to the stored local port or to -1. The Local selection treats a negative
    ''' value as no local port and falls back to other sources.
    ''' </summary>
    Private _localServerPort As Integer
    Private _localServerAddress As String

    Private Sub SingleIpAddress_ValueChanged(sender As Object, e As EventArgs) Handles SingleIpAddress.ValueChanged
        ScanButton.Enabled = SingleIpAddress.Value IsNot Nothing
    End Sub

    Private Sub NetworkNameTextBox_TextChanged(sender As Object, e As EventArgs) Handles NetworkNameTextBox.TextChanged
        ScanButton.Enabled = Not (String.IsNullOrEmpty(NetworkNameTextBox.Text))
    End Sub
    ''' <summary>
    ''' Keeps ServerType in step with the combo box. The Name and Local modes share the network-name
    ''' panel, and the IP mode uses its own panel.
    ''' </summary>
    Private Sub ScanNetworkTargetComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_server_type.SelectedIndexChanged

        ServerType = cbo_server_type.SelectedEnumValue

        NetworkNamePanel.SetVisibilityAndParentFormHeight(ParentForm, ServerType = Aegis.Licensing.LicensingEnums.ServerType.Name OrElse ServerType = Aegis.Licensing.LicensingEnums.ServerType.Local)
        SingleIpPanel.SetVisibilityAndParentFormHeight(ParentForm, ServerType = Aegis.Licensing.LicensingEnums.ServerType.IP)
        Select Case ServerType
            Case Aegis.Licensing.LicensingEnums.ServerType.Name
                lbl_url.Text = My.Resources.UI_Strings.str_NetworkName

                NetworkNameTextBox.Text = String.Empty

                ScanButton.Enabled = String.IsNullOrEmpty(NetworkNameTextBox.Text) = False
                If (calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort <> -1) Then
                    PortNumber.Value = calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort
                End If
            Case Aegis.Licensing.LicensingEnums.ServerType.Local
                lbl_url.Text = My.Resources.UI_Strings.str_ServerURL
                NetworkNameTextBox.Text = _localServerAddress
                ' Port priority for Local is the cached local port, then a positive shared
                ' ApiPort, then 4443. For example, with a cached port of -1 and an ApiPort of 0
                ' the port becomes 4443. With an ApiPort of 8080 it becomes 8080. A cached 5000
                ' wins over both.
                PortNumber.Value = If(_localServerPort >= 0, _localServerPort, If(calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort > 0, calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort, 4443))
                ScanButton.Enabled = True
            Case Aegis.Licensing.LicensingEnums.ServerType.IP
                ScanButton.Enabled = Not (SingleIpAddress.Value Is Nothing)
                ' Scan is enabled even with an empty IP. Clicking it then skips the probe and
                ' reports that no server was found.
                SingleIpAddress.Value = String.Empty

                If (calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort <> -1) Then
                    PortNumber.Value = calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort
                End If
                ScanButton.Enabled = True
        End Select

        ' Only Name mode lets the user type a host, so in Local mode the address from Configure is
        ' shown read-only.
        NetworkNameTextBox.Enabled = ServerType = Aegis.Licensing.LicensingEnums.ServerType.Name
    End Sub

    Public Property ServerType As Aegis.Licensing.LicensingEnums.ServerType
    Public Async Function Configure(globalSettings As GlobalSettings) As Task
        ' Falls back to Local when the settings or their license section are missing.
        cbo_server_type.Initialize(GetType(Aegis.Licensing.LicensingEnums.ServerType), If(globalSettings?.LicenseSettings?.ServerType, Aegis.Licensing.LicensingEnums.ServerType.Local), 0)

        ServerType = globalSettings.LicenseSettings.ServerType


        SingleIpPanel.SetVisibilityAndParentFormHeight(ParentForm, ServerType = Aegis.Licensing.LicensingEnums.ServerType.IP)
        NetworkNamePanel.SetVisibilityAndParentFormHeight(ParentForm, ServerType = Aegis.Licensing.LicensingEnums.ServerType.Name OrElse ServerType = Aegis.Licensing.LicensingEnums.ServerType.Local)
        ' The local server location is only read when the server settings database file is
        ' present. Otherwise the cache is marked absent.
        If File.Exists(FileLocationService.ServerSettingsDatabaseFilePath) Then

            Dim dao As New calmeZo.Licensing.Common.Base.Settings
            dao.Load(calmeZo.Licensing.Common.Extensions.MachineType.Server, False)
            Await dao.ReadLocalServerLocation()
            If (Not String.IsNullOrEmpty(dao?.LicensingUrl)) Then
                ' A port counts as usable only when it is positive. If it is not, the URL is not
                ' cached either.
                Dim enable = (dao?.ApiPort > 0)

                If (enable) Then
                    _localServerPort = dao.ApiPort
                    _localServerAddress = dao.LicensingUrl
                    PortNumber.Value = _localServerPort
                    NetworkNameTextBox.Text = _localServerAddress
                Else
                    ' Marks the local port as absent so that selecting Local falls back to the
                    ' shared ApiPort or 4443.
                    _localServerPort = -1
                    If (calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort <> -1) Then
                        PortNumber.Value = calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort
                    End If
                End If
            Else
                _localServerPort = -1
                If (calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort <> -1) Then
                    PortNumber.Value = calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort
                End If
            End If
        Else
            _localServerPort = -1
            If (calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort <> -1) Then
                PortNumber.Value = calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort
            End If
        End If


        ScanNetworkTargetComboBox.SelectedIndex = 0

        Logger.Debug($"Finding IP address for server")

        MachineName.Text = Dns.GetHostName()
        Dns.GetHostEntry(Dns.GetHostName())

    End Function

    Private Async Sub ScanButton_Click(sender As Object, e As EventArgs) Handles ScanButton.Click

        Dim networkname As String
        Dim port As Integer
        Dim healthCheck As HealthCheck

        ' Disabled while a probe runs so a second click cannot start an overlapping scan, then
        ' re-enabled below.
        ScanButton.Enabled = False
        StatusLabel.Text = String.Empty
        ServerNameLabel.Text = String.Empty
        ServerUrlLabel.Text = String.Empty
        ScanningProgressBar.Visible = False
        healthCheck = Nothing
        networkname = String.Empty
        port = 0

        ' AndAlso binds tighter than OrElse, so this means (Name with non-empty text) or Local.
        ' Local proceeds even with an empty box, but the check below then skips the probe.
        If ServerType = Aegis.Licensing.LicensingEnums.ServerType.Name AndAlso String.IsNullOrEmpty(NetworkNameTextBox.Text) = False OrElse ServerType = Aegis.Licensing.LicensingEnums.ServerType.Local Then
            networkname = NetworkNameTextBox.Text
            port = PortNumber.Value
        ElseIf ServerType = Aegis.Licensing.LicensingEnums.ServerType.IP Then
            networkname = SingleIpAddress.Value
            port = PortNumber.Value
        End If

        ' A probe runs only with a non-empty host and a positive port. Otherwise healthCheck stays
        ' Nothing and the failure branch reports no server.
        If String.IsNullOrEmpty(networkname) = False AndAlso port > 0 Then
            ScanningProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
            ScanningProgressBar.Visible = True
            StatusLabel.Text = String.Format(My.Resources.UI_Strings.str_Scanning0ForAServer, networkname)
            ' Task.Run moves the network call off the UI thread. The outer Await resumes on the UI
            ' context, so the label updates below run there.
            healthCheck = Await Task.Run(Async Function() As Task(Of HealthCheck)
                                             Return Await LicensingService.Client.CheckServerHealthAsync(networkname, PortNumber.Value)
                                         End Function)
        End If

        ScanButton.Enabled = True
        If healthCheck Is Nothing Then
            ScanningProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.Fail
            ' In Local mode the failure message omits host and port, because the user never typed
            ' them.
            If CType(cbo_server_type.SelectedEnumValue, Aegis.Licensing.LicensingEnums.ServerType) = Aegis.Licensing.LicensingEnums.ServerType.Local Then
                StatusLabel.Text = String.Format(My.Resources.UI_Strings.str_ActivatedServerNotFound)
            Else
                StatusLabel.Text = String.Format(My.Resources.UI_Strings.str_NoServerFoundAt01, networkname, port)
            End If
        Else
            StatusLabel.Text = My.Resources.UI_Strings.str_ServerFound
            ScanningProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.Success
            ServerNameLabel.Text = healthCheck.MachineName
            ServerUrlLabel.Text = healthCheck.LicensingUrl

            ' The typed IP is recorded on the result only in IP mode and is cleared in the other
            ' modes.
            If ServerType = Aegis.Licensing.LicensingEnums.ServerType.IP Then
                healthCheck.LicensingIp = SingleIpAddress.Value
            Else
                healthCheck.LicensingIp = String.Empty
            End If

            _healtCheck = healthCheck
        End If
        ScanButton.Enabled = True
        ' The event is chosen by the labels, which are filled only on success. A health check that
        ' returns an empty machine name or URL is therefore reported as HostNotFound.
        If String.IsNullOrEmpty(ServerNameLabel.Text) = False AndAlso String.IsNullOrEmpty(ServerUrlLabel.Text) = False Then
            RaiseEvent HostFound(Me, _healtCheck)
        Else
            RaiseEvent HostNotFound(Me, New EventArgs())
        End If

    End Sub
End Class
