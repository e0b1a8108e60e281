Imports Aegis.Licensing.Managers

Public Class AboutBox2

#Region "Constructors/Destructors"

    ''' <summary>
    ''' The settings go to the base form. The designer controls exist only after
    ''' InitializeComponent, so their content is filled later, in Load.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' The caller sets this before the dialog loads. Only the dongle license branch reads it; when
    ''' it is Nothing, that branch adds no text and leaves the distributor label unchanged.
    ''' </summary>
    Public Property AegisDongle As UUBase.Licensing.Interfaces.Dongle.IAegisKeyState

    ''' <summary>
    ''' The steps run in a fixed order. Because the license step is awaited, the culture and path
    ''' steps run only after the module lookup has completed.
    ''' </summary>
    Private Async Function _InitializeAsync() As Task
        _AssignText()
        Await BuildAndFillLicenseInformation()
        _AssignCultureInformationText()
        _AssignPaths()
    End Function

    Private Sub _AssignText()
        ' An empty Info.Title falls back to the assembly name with its last dotted part removed,
        ' so an assembly named "Aegis.Desktop" gives "Aegis".
        Me.Text = String.Format(My.Resources.UI_Strings.str_About, If(Not String.IsNullOrEmpty(My.Application.Info.Title), My.Application.Info.Title, IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)))
        LabelProductName.Text = My.Application.Info.ProductName
        ' The version text is built from fixed literals, not from My.Application.Info.Version, so
        ' it does not follow the assembly version.
        LabelVersion.Text = String.Format("{0}. {1}", "—› —› 1", 84)

        LabelCopyright.Text = String.Format(My.Resources.UI_Strings.str_Copyright, My.Application.Info.Copyright)
        LabelCompanyName.Text = String.Format(My.Resources.UI_Strings.str_Company, My.Application.Info.CompanyName)
    End Sub

    Private Sub _AssignCultureInformationText()
        ' A blank line separates the regional block from the UI heading, but the UI culture
        ' listing follows its heading directly.
        Me.CultureInformationLabel.Text =
            String.Concat(My.Resources.UI_Strings.str_Regional_Culture_Settings, Environment.NewLine, Environment.NewLine,
                          calmeZo.Utilities.Helpers.CultureHelper.ListCultureInformation(Globalization.CultureInfo.CurrentCulture),
                          Environment.NewLine,
                          Environment.NewLine,
                          My.Resources.UI_Strings.str_UI_Culture_Settings,
                          calmeZo.Utilities.Helpers.CultureHelper.ListCultureInformation(Globalization.CultureInfo.CurrentUICulture))
    End Sub

    Private Sub _AssignPaths()
        ' Maps each caption to a path, and one row is made per entry. Adding a duplicate caption
        ' in this initializer would throw ArgumentException.
        Dim PathsList As Dictionary(Of String, String) = New Dictionary(Of String, String) From {{My.Resources.UI_Strings.str_calmeZo_Aegis_Folder, ProjectConstants.DefaultRootFolder},
                                                            {My.Resources.UI_Strings.str_License_Folder, ProjectConstants.LicensePath},
                                                            {My.Resources.UI_Strings.str_Projects, ProjectConstants.DefaultProjectFolderPath},
                                                            {My.Resources.UI_Strings.str_Exceptions, ProjectConstants.DefaultExceptionFolderPath},
                                                            {My.Resources.UI_Strings.str_Recovery, ProjectConstants.DefaultRecoveryFolderPath},
                                                            {
                                                                "Local Machine Settings File",
                                                                ProjectConstants.LocalMachineSettingsFile
                                                            },
                                                            {
                                                                "Dock Windows Layout File",
                                                                ProjectConstants.DockWindowsLayoutFile
                                                            },
                                                            {"Local MRU Cache", ProjectConstants.LocalMRUCacheFile},
                                                            {"Local User Settings", ProjectConstants.LocalUserSettingsFile},
                                                            {"Aegis Logs", ProjectConstants.AegisLogsFolderPath}}
        Dim label As System.Windows.Forms.Label = Nothing
        Dim link_label As System.Windows.Forms.LinkLabel = Nothing
        ' The pixel gap placed above the first row and between rows.
        Dim vertical_separation_span As Integer = 5

        Dim arbitrary_padding_label As Integer
        Dim v_loc As Integer = vertical_separation_span
        For Each pair As KeyValuePair(Of String, String) In PathsList

            ' label
            label = New System.Windows.Forms.Label()
            Me.PathsPanel.Controls.Add(label)
            With label


                .AutoSize = True
                .Text = String.Format(pair.Key)
                .BackColor = System.Drawing.Color.Transparent
                .Location = New System.Drawing.Point(2, v_loc)
            End With

            ' The link starts 3 pixels right of the caption's autosized end. For example, a
            ' caption at x=2 with width 120 puts the link at x=125.
            arbitrary_padding_label = label.Location.X + label.Width + 3
            link_label = New System.Windows.Forms.LinkLabel()
            Me.PathsPanel.Controls.Add(link_label)
            With link_label


                .AutoSize = False
                .Text = String.Format(pair.Value)
                ' The link fills the rest of the panel width less a 40-pixel margin, and
                ' AutoEllipsis truncates long paths. For example, a 500-pixel panel with x=125
                ' gives a width of 335. Its height matches the caption's height, so the two stay
                ' aligned.
                .Size = New Size(Me.PathsPanel.Width - arbitrary_padding_label - 40, label.Height)
                .AutoEllipsis = True
                .BackColor = System.Drawing.Color.Transparent
                .Location = New Point(arbitrary_padding_label, v_loc)
            End With

            ' VB gives each For Each iteration its own pair, so each handler opens the path of its
            ' own row.
            AddHandler link_label.Click, Sub(sender, e) UUBase.Common.files.Paths.OpenFilePathInExplorer(pair.Value)

            ' The next row starts below this link plus the gap. For example, y=5 with a height of
            ' 13 gives 23.
            v_loc = link_label.Location.Y + link_label.Height + vertical_separation_span
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Starts with the general license information, then appends a section for the active license
    ''' type. The distributor label changes only in branches that set it, and other types leave just
    ''' the general text.
    ''' </summary>
    Private Async Function BuildAndFillLicenseInformation() As Task

        Dim sb As New Text.StringBuilder()
        sb.Append(LicenseHelper.LicenseInformation).AppendLine()

        Dim distributor = My.Resources.UI_Strings.str_Distributor
        Select Case AegisLicenseManager.LicenseType
            Case UUBase.Common.files.LicenseFileType.LicenseType.Aegis
                sb.AppendLine(My.Resources.UI_Strings.str_SYNOLOR_License_Information)
                Dim EStringLicensed As String = String.Empty
                Dim licensed_modules = Await AegisLicenseManager.ClientServerLicenseManager.GetCurrentAegisLicenseModules()
                ' Analyzer and Designer together select the combined text, and Designer alone
                ' selects the basic text. Analyzer alone, or neither, keeps the empty string, so
                ' the indented line is blank.
                If licensed_modules.HasFlag(Licensing.LicensingEnums.AegisLicenseModules.Analyzer) AndAlso licensed_modules.HasFlag(Licensing.LicensingEnums.AegisLicenseModules.Designer) Then
                    EStringLicensed = My.Resources.UI_Strings.str_DesignerAndAnalyzer
                ElseIf licensed_modules.HasFlag(Licensing.LicensingEnums.AegisLicenseModules.Designer) Then
                    EStringLicensed = My.Resources.UI_Strings.str_BasicDesigner
                End If

                sb.AppendLine(String.Format("    {0}", EStringLicensed))
                ' Puts the license server URL into the fail-over trial message.
                sb.AppendLine(String.Format(My.Resources.UI_Strings.str_This_is_a_fail_over_trial_Also_see_0, AegisLicenseManager.ClientServerLicenseManager.GetServerURL))
                Me.lbl_distributor.Text = String.Format(distributor, "TalsaTor")

            Case UUBase.Common.files.LicenseFileType.LicenseType.SelneVia
                sb.AppendLine(My.Resources.UI_Strings.str_SelneVia_License_Information)
                Dim main = CType(Me.Owner, Main)

                sb.AppendFormat("{0}", LicenseHelper.SelneViaLicensingInformation(AegisLicenseManager.SelneViaLicenseManager.DesignerSelneViaLicenseLock)).AppendLine()

                Me.lbl_distributor.Text = String.Format(distributor, "calmeZo")
            Case UUBase.Common.files.LicenseFileType.LicenseType.Datamine
                sb.AppendLine(My.Resources.UI_Strings.str_SYNOLOR_License_Information)
                Dim main = CType(Me.Owner, Main)
                ' TryCast gives Nothing when the lock is not of that license entity type, and that
                ' result is still passed to the helper.
                sb.AppendFormat("{0}", LicenseHelper.SynelinLicensingInformation(TryCast(AegisLicenseManager.DatamineLicenseManager.DatamineDesignerLicenseLock, UUBase.Licensing.Entities.Synelin.DmLicense))).AppendLine()
                Me.lbl_distributor.Text = String.Format(distributor, "Synelin Corporation")
            Case UUBase.Common.files.LicenseFileType.LicenseType.DiscConnected
                sb.AppendLine(My.Resources.UI_Strings.str_Disc_License_Information)
                Me.lbl_distributor.Text = String.Format(distributor, "calmeZo")
            Case UUBase.Common.files.LicenseFileType.LicenseType.Pantherware
                ' The dongle section is written only when a key state was supplied through
                ' AegisDongle.
                If Me.AegisDongle IsNot Nothing Then
                    sb.AppendLine(My.Resources.UI_Strings.str_Dongle_Based_License_System)
                    sb.Append(Me.AegisDongle.BasicString())
                    Me.lbl_distributor.Text = String.Format(distributor, "TalsaTor")
                End If
            Case Else
        End Select
        ' The accumulated text is assigned in one step at the end, so the label never shows a
        ' partial summary.
        Me.LicenseLabel.Text = sb.ToString
    End Function

#Region "Uncategorized Events"

    ''' <summary>
    ''' As an Async Sub, Load returns at the first await, so the dialog can appear before the
    ''' license text is filled.
    ''' </summary>
    Private Async Sub AboutBox2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Await _InitializeAsync()
    End Sub

    ''' <summary>
    ''' Opens the help topic for the About page.
    ''' </summary>
    Private Sub AboutBox2_FormClosing2(sender As Object, e As ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_ABOUT)
    End Sub

#End Region

#Region "Paths Panel Events"

    ''' <summary>
    ''' Forces Panel1 to repaint while PathsPanel scrolls.
    ''' </summary>
    Private Sub PathsPanel_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles PathsPanel.Scroll
        PathsPanel_ScrollEx()
    End Sub

    Private Sub PathsPanel_ScrollEx()
        Me.Panel1.Invalidate()
    End Sub

#End Region

#Region "Culture Information Panel Events"

    ''' <summary>
    ''' Forces Panel2 to repaint when a scroll event is passed to it.
    ''' </summary>
    Private Sub CultureInformationPanel_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
        Panel2_ScrollEx()
    End Sub

    Private Sub Panel2_ScrollEx()
        Me.Panel2.Invalidate()
    End Sub

#End Region
End Class
