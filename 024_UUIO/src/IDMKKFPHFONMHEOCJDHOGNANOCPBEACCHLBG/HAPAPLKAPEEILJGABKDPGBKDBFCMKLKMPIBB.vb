' Keeps licensing state shared across the process and tells subscribers when a license is ready or
' has changed. LicenseInfo and both LoadLicense overloads call a.bn.awg and then
' InitializeLicensedFeatures, which on its first run invokes marked methods found by reflection
' and then raises LicenseReady. The ready and changed notifications share a pattern: if no handler
' is attached yet, a 2000 ms timer retries until one is. InstallLicense writes license bytes to
' the license context and to files, and ExportLicense returns a.bn.ata. The shared mutable state
' is guarded by SyncLock on a.bn.asu.
Imports System.ComponentModel
Imports System.IO

Namespace IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
    Friend Class HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB

        ''' <summary>
        ''' Set to a fresh instance by the shared constructor and returned as it stands by
        ''' LicenseInfo.
        ''' </summary>
        Private Shared currentLicenseInfo As DMJHBPBOCLIPMNFDCIHCKLDLBMHPALMKDFPC
        Friend Shared LicenseValidated As Boolean
        ''' <summary>
        ''' LicenseInfo runs its load step only while both this flag and LicenseValidated are False.
        ''' </summary>
        Friend Shared LicenseValidating As Boolean
        ''' <summary>
        ''' Each retry timer is non-Nothing only while a notification is waiting for its first
        ''' handler; the retry callback and the raising path stop it and clear it.
        ''' </summary>
        Friend Shared ReadyRetryTimer As Threading.Timer
        Friend Shared ChangedRetryTimer As Threading.Timer
        ''' <summary>
        ''' Makes the reflection scan in InitializeLicensedFeatures run only once, even though the
        ''' method is called repeatedly.
        ''' </summary>
        Friend Shared InitMethodsInvoked As Boolean

        Friend Delegate Sub LicenseEventHandler()
        Public Delegate Sub LicenseNotifyHandler()

        Friend Shared Event LicenseReady As LicenseEventHandler

        Friend Shared Event LicenseLoading As LicenseEventHandler

        Public Shared Event LicenseChanged As LicenseNotifyHandler

        ''' <summary>
        ''' LicenseChangedEvent is the backing field of the LicenseChanged event and is Nothing
        ''' while no handler is attached. In that case the event is not lost: a timer is started so
        ''' OnChangedRetryTimer can raise it once a handler appears.
        ''' </summary>
        Friend Shared Sub NotifyLicenseChanged()
            SyncLock a.bn.asu
                If LicenseChangedEvent IsNot Nothing Then
                    If ChangedRetryTimer IsNot Nothing Then
                        ChangedRetryTimer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
                        ChangedRetryTimer = Nothing
                    End If
                    RaiseEvent LicenseChanged()
                ElseIf ChangedRetryTimer Is Nothing Then
                    ' First tick after 2000 ms, then every 2000 ms until a handler exists. The Is
                    ' Nothing check prevents a second timer for a repeated call.
                    ChangedRetryTimer = New Threading.Timer(AddressOf OnChangedRetryTimer, Nothing, 2000, 2000)
                End If
            End SyncLock
        End Sub

        Friend Shared Sub OnChangedRetryTimer(ByVal state As Object)
            SyncLock a.bn.asu

                ' Still no handler, or a tick fired after the timer was already cleared, so the
                ' callback does nothing.
                If LicenseChangedEvent Is Nothing OrElse ChangedRetryTimer Is Nothing Then

                    Exit Sub
                End If
                ChangedRetryTimer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
                ChangedRetryTimer = Nothing
                RaiseEvent LicenseChanged()
            End SyncLock
        End Sub

        ''' <summary>
        ''' The whole ready step runs on every call; only the reflection scan is guarded by
        ''' InitMethodsInvoked.
        ''' </summary>
        Friend Shared Sub InitializeLicensedFeatures()
            If Not InitMethodsInvoked Then
                InitMethodsInvoked = True

                RaiseEvent LicenseLoading()

                Dim _mppn As String = d.bg.aqt(3048)
                Dim _mpvn As String = d.bg.aqt(3052)
                Try
                    ' Every type in the assembly of the resolved type is checked. A type counts as
                    ' marked when it carries an attribute whose type full name equals _mppn and
                    ' whose Feature equals _mpvn.
                    Dim types() As Type = System.Type.GetTypeFromHandle(k.bl.e53w34m968awCm9P85taUZe(33554592)).Assembly.GetTypes()
                    Dim attributes() As Object
                    Dim i, j As Integer
                    Dim boolRes As Boolean
                    For i = 0 To types.Length - 1
                        boolRes = False
                        attributes = types(i).GetCustomAttributes(False)

                        For j = 0 To attributes.Length - 1
                            If attributes(j).GetType().FullName = _mppn AndAlso CType(attributes(j), Reflection.ObfuscationAttribute).Feature = _mpvn Then

                                boolRes = True
                                Exit For
                            End If
                        Next

                        If boolRes Then
                            For Each mi As Reflection.MethodInfo In types(i).GetMethods()
                                attributes = mi.GetCustomAttributes(False)

                                For j = 0 To attributes.Length - 1
                                    If attributes(j).GetType().FullName = _mppn AndAlso CType(attributes(j), Reflection.ObfuscationAttribute).Feature = _mpvn Then
                                        ' The call passes no target and no arguments, so it only
                                        ' succeeds for Shared methods with no parameters. An
                                        ' exception jumps to the empty Catch, and any types and
                                        ' methods not yet visited are skipped.
                                        mi.Invoke(Nothing, New Object(-1) {})
                                    End If
                                Next

                            Next
                        End If
                    Next
                Catch
                End Try
            End If

            ' Same retry pattern as NotifyLicenseChanged, applied to LicenseReady.
            SyncLock a.bn.asu
                If LicenseReadyEvent IsNot Nothing Then
                    If ReadyRetryTimer IsNot Nothing Then
                        ReadyRetryTimer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
                        ReadyRetryTimer = Nothing
                    End If
                    RaiseEvent LicenseReady()
                ElseIf ReadyRetryTimer Is Nothing Then
                    ReadyRetryTimer = New Threading.Timer(AddressOf OnReadyRetryTimer, Nothing, 2000, 2000)
                End If
            End SyncLock
        End Sub

        Friend Shared Sub OnReadyRetryTimer(ByVal state As Object)
            SyncLock a.bn.asu

                If LicenseReadyEvent Is Nothing OrElse ReadyRetryTimer Is Nothing Then

                    Exit Sub
                End If
                ReadyRetryTimer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
                ReadyRetryTimer = Nothing
                RaiseEvent LicenseReady()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Info about currently loaded license
        ''' </summary>
        Public Shared ReadOnly Property LicenseInfo() As DMJHBPBOCLIPMNFDCIHCKLDLBMHPALMKDFPC
            Get
                ' Monitor locks are re-entrant, so the nested SyncLock in
                ' InitializeLicensedFeatures on the same object does not block this thread.
                SyncLock a.bn.asu
                    If Not LicenseValidated AndAlso Not LicenseValidating Then
                        'licensing code was not checked
                        Dim p As New a.bn
                        ' Same call as in LoadLicense, but with a different type handle, False as
                        ' the fifth argument and no process name or bytes.
                        p.awg(ComponentModel.LicenseManager.CurrentContext, System.Type.GetTypeFromHandle(k.bl.e53w34m968awCm9P85taUZe(33554626)), Nothing, True, False, False, False, String.Empty, String.Empty, Nothing, False, False, False)

                        InitializeLicensedFeatures()
                    End If

                    Return currentLicenseInfo
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' import license content and save it
        ''' </summary>
        Public Shared Sub InstallLicense(ByVal b64 As String)
            ' The original string is passed as LicFileString, so this overload also writes the
            ' second file.
            InstallLicense(a.bn.axd(b64), b64)
        End Sub
        ''' <summary>
        ''' import license content and save it
        ''' </summary>
        Public Shared Sub InstallLicense(ByVal licbuf() As Byte)
            ' With LicFileString set to Nothing, only the byte file is written.
            InstallLicense(licbuf, Nothing)
        End Sub
        ''' <summary>
        ''' import license content and save it
        ''' </summary>
        Public Shared Sub InstallLicense(ByVal licbuf() As Byte, ByVal LicFileString As String)
            Try
                Dim ctx As ComponentModel.LicenseContext = ComponentModel.LicenseManager.CurrentContext
                If Not ctx Is Nothing Then
                    ' Any failure here, including a missing context, is ignored, and the file
                    ' writes still go ahead.
                    ctx.SetSavedLicenseKey(System.Type.GetTypeFromHandle(k.bl.e53w34m968awCm9P85taUZe(33554584)), System.Convert.ToBase64String(licbuf))
                End If
            Catch
            End Try
            ' Both file paths are derived from this one base path.
            Dim path As String = a.bn.avb(d.bg.aqt(2248))
            Try
                Dim afp As String = a.bn.auy(path)
                a.bn.axe(afp, licbuf)

                If LicFileString IsNot Nothing Then
                    Dim lfp As String = a.bn.auz(path)
                    ' The second file has two lines: the supplied string, then the Base64 form of
                    ' d.bg.aqq applied to the bytes.
                    File.WriteAllLines(lfp, New String() {LicFileString, System.Convert.ToBase64String(d.bg.aqq(licbuf))})
                End If
            Catch ex As Exception
                ' This runs if either write throws. So when the byte file was saved but
                ' WriteAllLines failed, the bytes are also written to the a.bn.ava location. A
                ' failure here is ignored.
                Try
                    'can not finish, fall back to another location
                    Dim afp As String = a.bn.ava(path)
                    a.bn.axe(afp, licbuf)
                Catch
                End Try
            End Try
        End Sub
        ''' <summary>
        ''' export license to memory, that can be saved by application
        ''' </summary>
        Public Shared Function ExportLicense() As Byte()
            Return a.bn.ata
        End Function

        ''' <summary>
        ''' delay load license info
        ''' </summary>
        Public Shared Sub LoadLicense(ByVal processName As String)

            ' The whole load step runs under the shared lock, so it cannot interleave with
            ' LicenseInfo or the notification code.
            SyncLock a.bn.asu
                Dim p As New a.bn
                ' Passes True as the fifth argument and the process name in the tenth position.
                ' The byte overload below differs only by passing String.Empty there and the bytes
                ' in the eleventh position.
                p.awg(ComponentModel.LicenseManager.CurrentContext, System.Type.GetTypeFromHandle(k.bl.e53w34m968awCm9P85taUZe(33554629)), Nothing, True, True, False, False, String.Empty, processName, Nothing, False, False, False)
                InitializeLicensedFeatures()
            End SyncLock
        End Sub

        ''' <summary>
        ''' delay load license info
        ''' </summary>
        Public Shared Sub LoadLicense(ByVal fileContent As Byte())

            SyncLock a.bn.asu
                Dim p As New a.bn
                p.awg(ComponentModel.LicenseManager.CurrentContext, System.Type.GetTypeFromHandle(k.bl.e53w34m968awCm9P85taUZe(33554629)), Nothing, True, True, False, False, String.Empty, String.Empty, fileContent, False, False, False)
                InitializeLicensedFeatures()
            End SyncLock
        End Sub

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Runs before any shared member is first used, so LicenseInfo starts from a new object
        ''' with both validation flags False and no timers.
        ''' </summary>
        Shared Sub New()

            currentLicenseInfo = New DMJHBPBOCLIPMNFDCIHCKLDLBMHPALMKDFPC
            LicenseValidated = False
            LicenseValidating = False
            ReadyRetryTimer = Nothing
            ChangedRetryTimer = Nothing
            InitMethodsInvoked = False
        End Sub

    End Class

End Namespace
