' Sets up the Datamine fallback licensing in stages: a designer lock is created and handed to
' subscribers, an analyzer lock is requested only once that designer lock reports Locked, and the
' resulting feature set is built as an AegisLicense and pushed into the global settings. The
' events do the real work; this class only prepares lock objects and license flags, then raises
' them. The call order matters: SetupAegisDesignerLicense creates currentLicense, which
' ActivateAnalyzer copies and UnlockDatamineAnalyzerLicense strips. All three share the two lock
' fields, currentLicense and the injected settings.
Imports Aegis.Licensing.EventArguments
Imports UUBase.Licensing.Interfaces
Imports calmeZo.Utilities.Logging
Imports UUBase.Licensing.Entities
Imports UUBase.Licensing.Entities.Datamine
Imports Serilog

Namespace Licensing.Managers
    Public Class DatamineLicenseManager

#Region "Private Variables"

        Dim _analyzerLicense As IDMLicense
        Dim currentLicense As AegisLicense

        Dim _Settings As Aegis.Settings.IGlobalSettings

        ''' <summary>
        ''' Shared by every instance and created on first read through the Logger property.
        ''' </summary>
        Shared _logger As ILogger

        Private Shared ReadOnly Property Logger As ILogger
            Get
                If _logger Is Nothing Then
                    _logger = LogManager.GetLogger(Of DatamineLicenseManager)()
                End If

                Return _logger
            End Get
        End Property


#End Region

        ''' <summary>
        ''' Every license change goes through SetLicense on these settings, so the constructor must
        ''' receive a usable instance.
        ''' </summary>
        Public Sub New(settings As Aegis.Settings.IGlobalSettings)
            _Settings = settings
        End Sub

#Region "Events"

        ''' <summary>
        ''' Subscribers carry out the locking, unlocking, dialogs and application setup; with no
        ''' handler attached, RaiseEvent does nothing and these steps are skipped silently.
        ''' </summary>
        Public Event UnlockAndConfigureLicensedApplicationRequested As EventHandler(Of SimpleMessageEventArgs)
        Public Event AegisLicenseIssueOccured As EventHandler(Of SimpleMessageEventArgs)
        Public Event LicenseErrorDialogRequested As EventHandler(Of SimpleMessageEventArgs)
        Public Event LockDatamineDesignerLicenseRequested As EventHandler(Of DatamineLicenseEventArgs)
        Public Event LockDatamineAnalyzerLicenseRequested As EventHandler(Of DatamineLicenseEventArgs)

#End Region

#Region "Properties"

        Dim _DesignerLicense As IDMLicense

        ''' <summary>
        ''' Stays Nothing until UseDatamineLicensing runs, and is the lock that
        ''' LockDatamineAnalyzerLicense checks.
        ''' </summary>
        Public ReadOnly Property DatamineDesignerLicenseLock As IDMLicense
            Get
                Return Me._DesignerLicense
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Prepares the designer lock, updates the main status display if one exists, and asks
        ''' subscribers to lock it. Because RaiseEvent runs handlers synchronously, the lock has
        ''' been attempted by the time this method returns.
        ''' </summary>
        Public Sub UseDatamineLicensing(Optional ByVal license As IDMLicense = Nothing)

            'No WelteVia license ? Try to lock a datamine one
            Logger.Debug("A WelteVia license is not available. Setting up the WelteVia license failed, trying to lock a Datamine license.")

            If Global.ad.Main.Main5 IsNot Nothing Then
                Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Attempting_to_Lock_Designer_License
                Global.ad.Main.Main5.TopMost = False
            End If

            Logger.Debug("No WelteVia license available, trying to lock a Datamine Designer/Viewer license.")
            ' A caller-supplied lock object is used as is; otherwise a fresh DmLicense is created.
            Me._DesignerLicense = If(license Is Nothing, New DmLicense(), license)
            Logger.Debug("Designer license lock created.")
            Logger.Debug("Requesting the designer license lock.")

            'Start locking the datamine license
            RaiseEvent LockDatamineDesignerLicenseRequested(Me, New DatamineLicenseEventArgs(Me._DesignerLicense))

            ' Only handlers that finish synchronously make this true; a handler that defers its
            ' work leaves the lock pending.
            Logger.Debug("A Datamine Designer License should be locked at this point.")

        End Sub

        Public Sub SetupAegisDesignerLicense()
            'If happens that we do not have a designer license we are going to use
            'the 14 day trial license.
            Logger.Debug("We can't get an analyzer license. Activating fourteen day trial license.")
            If Global.ad.Main.Main5 IsNot Nothing Then Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Designer_License_Locked

            ' A new license is built each time, replacing any earlier currentLicense, and only the
            ' Basic, BlockModelView and BlockModelEvaluation designer flags are switched on.
            Me.currentLicense = New AegisLicense()
            With Me.currentLicense
                .CurrentDesignerLicense.Basic = True

                .CurrentDesignerLicense.BlockModelView = True
                .CurrentDesignerLicense.BlockModelEvaluation = True
            End With

            ' Settings hold the same object as currentLicense, so later edits to currentLicense
            ' would also reach them.
            Me._Settings.SetLicense(Me.currentLicense)

            Logger.Debug("License updated.")

            'Let's just force the project save.
            Logger.Debug("Trying to save an empty current project to continue.")
            ' The empty message tells subscribers there is no error text to show.
            RaiseEvent UnlockAndConfigureLicensedApplicationRequested(Me, New SimpleMessageEventArgs(String.Empty))
            Logger.Debug("Empty project saved.")
        End Sub

        Public Sub LockDatamineAnalyzerLicense(Optional ByVal license As IDMLicense = Nothing)
            'We should at least have our basic.

            'Searching for an anlyzer license
            Logger.Debug("Designer license found, trying to lock an analyzer license.")

            ' With no designer lock, the null-conditional gives Nothing, which If treats as False,
            ' so no analyzer lock is made or requested.
            If Me._DesignerLicense?.Locked Then
                Logger.Debug("Locking datamine license state.")

                Logger.Debug("Searching for datamine analyzer license..")

                If Global.ad.Main.Main5 IsNot Nothing Then Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Searching_for_an_Analyzer_License
                Logger.Debug("Starting analyzer license lock.")
                Me._AnalyzerLicense = If(license Is Nothing, New DmLicense(), license)
                Logger.Debug("Analyzer license lock attempt completed.")

                ' Handlers receive Nothing as sender and must read the lock from the event
                ' arguments.
                RaiseEvent LockDatamineAnalyzerLicenseRequested(Nothing, New DatamineLicenseEventArgs(Me._AnalyzerLicense))

            End If

            Logger.Debug("Datamine analyzer license lock finished.")

        End Sub

        Public Sub ActivateAnalyzer()

            Dim tempLicense As AegisLicense

            Logger.Debug("Trying an Analyzer activation.")

            ' Works on a copy built from currentLicense, so the current object is unchanged until
            ' the copy is stored in settings and replaces it.
            tempLicense = New AegisLicense(Me.currentLicense)

            With tempLicense
                ' A license from SetupAegisDesignerLicense may have no analyzer options, so they
                ' are created before the flags are set.
                If .CurrentAnalyzerLicense Is Nothing Then
                    .CurrentAnalyzerLicense = New AegisLicense.AnalyzerOptions()
                End If

                .CurrentAnalyzerLicense.Comparisons = True
                .CurrentAnalyzerLicense.Fields = True
                .CurrentAnalyzerLicense.AdvancedIsosurface = True
                .CurrentAnalyzerLicense.AdvancedCosting = True
                .CurrentAnalyzerLicense.Break = True
            End With

            Me._Settings.SetLicense(tempLicense)
            Me.currentLicense = tempLicense

            Logger.Debug("Temp License set!")
            Logger.Debug("Advanced Settings set.")


        End Sub

        Public Sub UnlockDatamineAnalyzerLicense()
            Dim tempLicense As AegisLicense

            Logger.Debug("Unlocking datamine analyzer license.")

            ' Does nothing unless an analyzer lock exists and is still held, so repeated calls are
            ' harmless no-ops.
            If Me._AnalyzerLicense IsNot Nothing AndAlso Me._AnalyzerLicense.Locked Then
                Logger.Debug("Unlocking analyzer license..")
                Logger.Debug("Analyzer license is locked, unlocking it.")
                Try
                    Me._AnalyzerLicense.Unlock()

                    Logger.Debug("Trying an Analyzer Deactivation.")

                    ' Settings receive a copy with the analyzer options removed; currentLicense
                    ' itself keeps them.
                    If Me.currentLicense IsNot Nothing Then
                        tempLicense = New AegisLicense(Me.currentLicense)
                        tempLicense.CurrentAnalyzerLicense = Nothing
                        Me._Settings.SetLicense(tempLicense)

                        Logger.Debug("Analyzer license unlocked.")
                    End If

                Catch ex As Exception
                    ' A failure in Unlock skips the settings update, logs the exception and passes
                    ' its message to subscribers for an error dialog.
                    Logger.Error(ex, "License unlocking failed.")
                    RaiseEvent LicenseErrorDialogRequested(Me, New SimpleMessageEventArgs(ex.Message))
                End Try

            End If

            Logger.Debug("Analyzer license unlock completed.")

        End Sub

#End Region

    End Class

End Namespace
