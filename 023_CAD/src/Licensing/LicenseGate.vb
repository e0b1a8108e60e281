' Coordinates the application's license state through shared members that all lock on
' LicenseGuard.uo. Reading ActiveSession or calling ActivateLicense calls LicenseGuard.ya and then
' InitializeLicense. On its first run, InitializeLicense raises Initialized and invokes marked
' methods found by reflection. It then raises Expired if there is a subscriber, or starts a
' two-second timer that waits for one. NotifyLicenseChanged uses the same raise-or-wait pattern
' for LicenseChanged, and SaveLicense stores license bytes in the license context and in files.
Imports System.ComponentModel
Imports System.Threading

Namespace Licensing
Friend Class LicenseGate
#Region "Shared Properties"

    ''' <summary>
    ''' Created once and returned by ActiveSession; nothing in this class replaces it.
    ''' </summary>
    Private Shared currentInstance As LicenseInstance = New LicenseInstance()
    ''' <summary>
    ''' When either flag is True, ActiveSession skips the ya call and initialization and just
    ''' returns currentInstance.
    ''' </summary>
    Friend Shared IsDisabled As Boolean = False
    Friend Shared IsBlocked As Boolean = False

    ''' <summary>
    ''' Each timer is non-Nothing only while its event is waiting for a subscriber, and is reset to
    ''' Nothing once the event is raised.
    ''' </summary>
    Friend Shared ExpiryTimer As Threading.Timer = Nothing
    Friend Shared RefreshTimer As Threading.Timer = Nothing

    ''' <summary>
    ''' Set before the scan runs, so a failed or reentrant scan is not repeated.
    ''' </summary>
    Friend Shared IsInitialized As Boolean = False

    ''' <summary>
    ''' With handlers attached, cancels any pending refresh timer and raises LicenseChanged now.
    ''' Otherwise it starts a 2000 ms timer that raises the event once a handler subscribes.
    ''' Repeated calls while waiting reuse that timer, so they produce a single event.
    ''' </summary>
    Friend Shared Sub NotifyLicenseChanged()
        SyncLock Licensing2.LicenseGuard.uo
            If LicenseChangedEvent IsNot Nothing Then
                If RefreshTimer IsNot Nothing Then
                    ' Passing -1 for due time and period (Timeout.Infinite) stops further ticks
                    ' before the reference is dropped.
                    RefreshTimer.Change(-1, -1)
                    RefreshTimer = Nothing
                End If

                RaiseEvent LicenseChanged()
            Else

                If RefreshTimer Is Nothing Then
                    RefreshTimer = New Threading.Timer(AddressOf OnRefreshTick, Nothing, 2000, 2000)
                End If

            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread every 2000 ms. Because RefreshTimer is checked and cleared
    ''' under the lock, racing ticks or a racing NotifyLicenseChanged raise the event only once.
    ''' </summary>
    Friend Shared Sub OnRefreshTick(state As Object)
        SyncLock Licensing2.LicenseGuard.uo
            If LicenseChangedEvent IsNot Nothing Then
                If RefreshTimer IsNot Nothing Then
                    RefreshTimer.Change(-1, -1)
                    RefreshTimer = Nothing

                    RaiseEvent LicenseChanged()
                End If
            End If
        End SyncLock
    End Sub

    Friend Shared Sub InitializeLicense()

        ' A true lookup result skips both the reflection scan and the Expired handling below.
        If d.StringLookup.sl(336) Then Exit Sub

        If Not IsInitialized Then

            IsInitialized = True

            RaiseEvent Initialized()

            Dim attributeTypeName As String = d.StringLookup.sn(1392)

            Dim featureName As String = d.StringLookup.sn(1396)

            ' Any exception, whether from loading types or from an invoked method, ends the scan
            ' silently; IsInitialized stays True, so the scan is not retried.
            Try
                ' A type counts as marked when one of its own, non-inherited attributes has the
                ' full type name from lookup 1392 and a Feature equal to lookup 1396. Each public
                ' method of a marked type that carries the same attribute is invoked with no
                ' instance and no arguments.
                For Each assemblyType As Type In GetType(LicenseGate).Assembly.GetTypes()
                    Dim typeAttributes As Object() = assemblyType.GetCustomAttributes(False)
                    Dim isMarked As Boolean = False

                    For Each typeAttribute As Object In typeAttributes

                        If typeAttribute.[GetType]().FullName = attributeTypeName Then

                            If DirectCast(typeAttribute, System.Reflection.ObfuscationAttribute).Feature = featureName Then
                                isMarked = True
                                Exit For
                            End If
                        End If

                    Next

                    If isMarked Then

                        For Each method As System.Reflection.MethodInfo In assemblyType.GetMethods()
                            Dim methodAttributes As Object() = method.GetCustomAttributes(False)

                            For Each methodAttribute As Object In methodAttributes

                                If methodAttribute.[GetType]().FullName = attributeTypeName AndAlso DirectCast(methodAttribute, System.Reflection.ObfuscationAttribute).Feature = featureName Then

                                    Call method.Invoke(Nothing, New Object(-1) {})
                                End If

                            Next

                        Next

                    End If
                Next
            Catch

            End Try

        End If

        ' Runs on every call, not only the first, and follows the same raise-or-wait pattern as
        ' NotifyLicenseChanged, but for Expired.
        SyncLock Licensing2.LicenseGuard.uo

            If ExpiredEvent IsNot Nothing Then

                If ExpiryTimer IsNot Nothing Then
                    ExpiryTimer.Change(-1, -1)
                    ExpiryTimer = Nothing
                End If

                RaiseEvent Expired()
            Else
                If ExpiryTimer Is Nothing Then
                    ExpiryTimer = New Threading.Timer(AddressOf OnExpiryTick, Nothing, 2000, 2000)
                End If
            End If

        End SyncLock

    End Sub

    ''' <summary>
    ''' Counterpart of OnRefreshTick for Expired; clearing ExpiryTimer under the lock keeps a racing
    ''' tick from raising the event twice.
    ''' </summary>
    Friend Shared Sub OnExpiryTick(state As Object)

        SyncLock Licensing2.LicenseGuard.uo
            If ExpiredEvent IsNot Nothing Then

                If ExpiryTimer IsNot Nothing Then
                    ExpiryTimer.Change(-1, -1)
                    ExpiryTimer = Nothing

                    RaiseEvent Expired()
                End If
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Unless the class is disabled or blocked, every read calls ya and then InitializeLicense, so
    ''' a read can raise Expired or start ExpiryTimer. The nested SyncLock in InitializeLicense
    ''' re-enters the same monitor without deadlock.
    ''' </summary>
    Public Shared ReadOnly Property ActiveSession As LicenseInstance
        Get

            SyncLock Licensing2.LicenseGuard.uo

                If Not IsDisabled Then
                    If Not IsBlocked Then
                        Call New Licensing2.LicenseGuard().ya(System.ComponentModel.LicenseManager.CurrentContext, Type.GetTypeFromHandle(h.TypeResolver.e53w34m968awCm9P85taUZe(33554525)), Nothing, True, False, False, False, String.Empty, String.Empty, Nothing, False, False, False)
                        InitializeLicense()
                    End If
                End If
                Return currentInstance

            End SyncLock

        End Get
    End Property

    ''' <summary>
    ''' Keeps the path so that the overload below also writes the source file.
    ''' </summary>
    Public Shared Sub SaveLicense(ByVal licensePath As String)
        SaveLicense(Licensing2.LicenseGuard.ReadFileBytes(licensePath), licensePath)
    End Sub

    ''' <summary>
    ''' With no path, only the license file is written, not the source file.
    ''' </summary>
    Public Shared Sub SaveLicense(ByVal licenseData As Byte())
        SaveLicense(licenseData, Nothing)
    End Sub

    ''' <summary>
    ''' Acts only when lookup 340 is true. It first stores the Base64 form in the license context,
    ''' ignoring failures. If writing either file throws, the raw bytes go to the fallback file from
    ''' wu, and a failure there is also ignored.
    ''' </summary>
    Public Shared Sub SaveLicense(ByVal licenseData As Byte(), ByVal licensePath As String)

        If d.StringLookup.sl(340) Then
            Try
                Dim context As System.ComponentModel.LicenseContext = System.ComponentModel.LicenseManager.CurrentContext

                If context IsNot Nothing Then
                    context.SetSavedLicenseKey(Type.GetTypeFromHandle(h.TypeResolver.e53w34m968awCm9P85taUZe(33554483)), System.Convert.ToBase64String(licenseData))
                End If
            Catch
            End Try

            Dim licenseFolder As String = Licensing2.LicenseGuard.wv(d.StringLookup.sn(580))

            Try
                Dim licenseFile As String = Licensing2.LicenseGuard.ws(licenseFolder)
                Licensing2.LicenseGuard.WriteFileBytes(licenseFile, licenseData)

                If Not licensePath Is Nothing Then
                    Dim sourceFile As String = Licensing2.LicenseGuard.wt(licenseFolder)
                    ' The source file holds two lines: the given path, then the Base64 of sk
                    ' applied to the license bytes.
                    System.IO.File.WriteAllLines(sourceFile, {licensePath, System.Convert.ToBase64String(d.StringLookup.sk(licenseData))})
                End If

            Catch ex As Exception
                Try
                    Dim fallbackFile As String = Licensing2.LicenseGuard.wu(licenseFolder)
                    Licensing2.LicenseGuard.WriteFileBytes(fallbackFile, licenseData)
                Catch
                End Try
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns LicenseGuard.uu directly, with no locking.
    ''' </summary>
    Public Shared Function GetLicenseBytes() As Byte()
        Return Licensing2.LicenseGuard.uu
    End Function

    ''' <summary>
    ''' Differs from the ActiveSession call by passing True as the fifth argument and the key string
    ''' in place of the second String.Empty. Holding the lock across ya and InitializeLicense keeps
    ''' other locked members from interleaving with activation.
    ''' </summary>
    Public Shared Sub ActivateLicense(ByVal licenseKey As String)

        SyncLock Licensing2.LicenseGuard.uo

            Call New Licensing2.LicenseGuard().ya(System.ComponentModel.LicenseManager.CurrentContext, Type.GetTypeFromHandle(h.TypeResolver.e53w34m968awCm9P85taUZe(33554528)), Nothing, True, True, False, False, String.Empty, licenseKey, Nothing, False, False, False)

            InitializeLicense()

        End SyncLock

    End Sub

    Public Shared Sub ActivateLicense(ByVal licenseData As Byte())

        SyncLock Licensing2.LicenseGuard.uo

            ' Passes the bytes in the slot that the key overload leaves as Nothing, and
            ' String.Empty for the key.
            Call New Licensing2.LicenseGuard().ya(System.ComponentModel.LicenseManager.CurrentContext, Type.GetTypeFromHandle(h.TypeResolver.e53w34m968awCm9P85taUZe(33554528)), Nothing, True, True, False, False, String.Empty, String.Empty, licenseData, False, False, False)

            InitializeLicense()

        End SyncLock

    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Subscribing while a timer is pending lets its next tick deliver the waiting notification.
    ''' </summary>
    Friend Shared Event Expired As CallbackHandler

    Friend Shared Event Initialized As CallbackHandler

    Public Shared Event LicenseChanged As LicenseEventHandler

    Friend Delegate Sub CallbackHandler()

    Public Delegate Sub LicenseEventHandler()

#End Region

End Class
End Namespace
