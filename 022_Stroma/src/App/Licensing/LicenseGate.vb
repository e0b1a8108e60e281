' Provides the application's shared access point to license state: it validates through
' ProtectedLicenseProvider, persists license bytes, and tells subscribers when state changes.
' GetInstance and both StoreLicense overloads call ValidateLicense and then RunLicenseChecks.
' RunLicenseChecks performs a one-time reflection pass, then either raises StateChanged right away
' or starts a polling timer that raises it once a handler is attached. Every method that touches
' the timers, and every validation call, runs under ProtectedLicenseProvider.SyncRoot. Because
' Monitor locks are reentrant, RunLicenseChecks can take that lock again when a caller already
' holds it.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports Licensing

Namespace App.Licensing

    Friend Class LicenseGate

        ''' <summary>
        ''' Created in the shared constructor and returned by GetInstance; nothing in this class
        ''' replaces it.
        ''' </summary>
        Private Shared _state As LicenseState

        ''' <summary>
        ''' GetInstance validates only while this flag and _isRevoked are both False.
        ''' </summary>
        Friend Shared _isValidated As Boolean

        Friend Shared _isRevoked As Boolean

        ''' <summary>
        ''' Polls every 2000 ms until StateChanged has a handler, then stops and is cleared to
        ''' Nothing.
        ''' </summary>
        Friend Shared _licenseTimer As System.Threading.Timer

        Friend Shared _refreshTimer As System.Threading.Timer

        ''' <summary>
        ''' Set before the reflection scan, so the scan and the Refreshed event happen at most once
        ''' per process, even if the scan throws.
        ''' </summary>
        Friend Shared _hasRefreshed As Boolean

        Friend Shared Event StateChanged As ActionHandler

        Friend Shared Event Refreshed As ActionHandler

        Public Shared Event Updated As NotifyHandler

        ''' <summary>
        ''' If Updated has handlers, any pending timer is stopped and Updated is raised now.
        ''' Otherwise a 2000 ms polling timer is created, but only when none exists, so repeated
        ''' calls never stack timers.
        ''' </summary>
        Friend Shared Sub RestartRefreshTimer()
            SyncLock ProtectedLicenseProvider.SyncRoot
                If UpdatedEvent IsNot Nothing Then
                    If _refreshTimer IsNot Nothing Then
                        ' Change(-1, -1) sets both due time and period to infinite, which stops
                        ' further callbacks before the reference is dropped.
                        _refreshTimer.Change(-1, -1)
                        _refreshTimer = Nothing
                    End If
                    RaiseEvent Updated()
                ElseIf _refreshTimer Is Nothing Then
                    _refreshTimer = New System.Threading.Timer(AddressOf OnRefreshTimer, Nothing, 2000, 2000)
                End If
            End SyncLock
        End Sub

        ''' <summary>
        ''' Runs on a thread-pool thread. It checks both conditions under the lock, so a callback
        ''' already queued after another one cleared the timer does nothing, and Updated fires once
        ''' per timer.
        ''' </summary>
        Friend Shared Sub OnRefreshTimer(ByVal state As Object)
            SyncLock ProtectedLicenseProvider.SyncRoot
                If UpdatedEvent IsNot Nothing AndAlso _
                        _refreshTimer IsNot Nothing Then
                    _refreshTimer.Change(-1, -1)
                    _refreshTimer = Nothing
                    RaiseEvent Updated()
                End If
            End SyncLock
        End Sub

        Friend Shared Sub RunLicenseChecks()
            ' When this resource check is set, neither the scan nor the StateChanged logic runs.
            If d.ControlResources.IsSet(120) Then
                Return
            End If
            If Not _hasRefreshed Then
                _hasRefreshed = True
                RaiseEvent Refreshed()
                Dim attributeFullName As String = d.ControlResources.GetString(1008)
                Dim featureName As String = d.ControlResources.GetString(1012)
                Try
                    ' Scans every type in the assembly of the resolved type. A type's public
                    ' methods are examined only when the type itself carries an attribute whose
                    ' full type name equals attributeFullName and whose Feature equals
                    ' featureName.
                    Dim types As Type() = Type.GetTypeFromHandle(j.TypeHandleResolver.ResolveHandle(33554486)).Assembly.GetTypes()
                    Dim index As Integer = 0
                    While index < types.Length
                        Dim customAttributes As Object() = types(index).GetCustomAttributes(False)
                        Dim hasFeature As Boolean = False
                        Dim attributeIndex As Integer = 0
                        While attributeIndex < customAttributes.Length
                            If customAttributes(attributeIndex).GetType().FullName = attributeFullName Then
                                ' A name match alone is not enough; the cast exposes Feature for
                                ' the second comparison.
                                If DirectCast(customAttributes(attributeIndex), ObfuscationAttribute).Feature = featureName Then
                                    hasFeature = True
                                    Exit While
                                End If
                            End If
                            attributeIndex += 1
                        End While
                        If hasFeature Then
                            Dim methods As MethodInfo() = types(index).GetMethods()
                            Dim methodIndex As Integer = 0
                            While methodIndex < methods.Length
                                Dim method As MethodInfo = methods(methodIndex)
                                Dim methodAttributes As Object() = method.GetCustomAttributes(False)
                                Dim methodAttributeIndex As Integer = 0
                                While methodAttributeIndex < methodAttributes.Length
                                    If methodAttributes(methodAttributeIndex).GetType().FullName = attributeFullName AndAlso _
                                            DirectCast(methodAttributes(methodAttributeIndex), ObfuscationAttribute).Feature = featureName Then
                                        ' Called with no target and no arguments, so only shared
                                        ' parameterless methods fit. Any exception from a call or
                                        ' a cast jumps to the empty Catch, which ends the rest of
                                        ' the scan.
                                        method.Invoke(Nothing, New Object(-1) {})
                                    End If
                                    methodAttributeIndex += 1
                                End While
                                methodIndex += 1
                            End While
                        End If
                        index += 1
                    End While
                Catch
                End Try
            End If

            ' Follows the same pattern as RestartRefreshTimer, but uses StateChanged and
            ' _licenseTimer.
            SyncLock ProtectedLicenseProvider.SyncRoot
                If StateChangedEvent IsNot Nothing Then
                    If _licenseTimer IsNot Nothing Then
                        _licenseTimer.Change(-1, -1)
                        _licenseTimer = Nothing
                    End If
                    RaiseEvent StateChanged()
                ElseIf _licenseTimer Is Nothing Then
                    _licenseTimer = New System.Threading.Timer(AddressOf OnLicenseTimer, Nothing, 2000, 2000)
                End If
            End SyncLock
        End Sub

        Friend Shared Sub OnLicenseTimer(ByVal state As Object)
            SyncLock ProtectedLicenseProvider.SyncRoot
                If StateChangedEvent IsNot Nothing AndAlso _
                        _licenseTimer IsNot Nothing Then
                    _licenseTimer.Change(-1, -1)
                    _licenseTimer = Nothing
                    RaiseEvent StateChanged()
                End If
            End SyncLock
        End Sub

        ''' <summary>
        ''' While neither flag is set, each call validates and runs the checks before returning the
        ''' shared _state. The lock keeps concurrent callers from validating at the same moment.
        ''' </summary>
        Public Shared Function GetInstance() As LicenseState
            SyncLock ProtectedLicenseProvider.SyncRoot
                If Not _isValidated AndAlso _
                        Not _isRevoked Then
                    Call New ProtectedLicenseProvider().ValidateLicense(LicenseManager.CurrentContext, Type.GetTypeFromHandle(j.TypeHandleResolver.ResolveHandle(33554520)), Nothing, True, False, False, False, String.Empty, String.Empty, Nothing, False, False, False)
                    RunLicenseChecks()
                End If
                Return _state
            End SyncLock
        End Function

        ''' <summary>
        ''' Reads the file and passes its path as the source, so the two-line companion file is also
        ''' written.
        ''' </summary>
        Public Shared Sub SaveLicense(ByVal licenseFile As String)
            SaveLicense(ProtectedLicenseProvider.ReadAllBytesFromFile(licenseFile), licenseFile)
        End Sub

        Public Shared Sub SaveLicense(ByVal license As Byte())
            SaveLicense(license, Nothing)
        End Sub

        ''' <summary>
        ''' Does nothing when the resource check is set. Otherwise it stores the key in the license
        ''' context, then writes the bytes to disk.
        ''' </summary>
        Public Shared Sub SaveLicense(ByVal license As Byte(), ByVal source As String)
            If d.ControlResources.IsSet(124) Then
                Return
            End If
            Try
                Dim context As LicenseContext = LicenseManager.CurrentContext
                If context IsNot Nothing Then
                    ' The key is saved as Base64 text. Any failure here is ignored, so the file
                    ' writes below are still attempted.
                    context.SetSavedLicenseKey(Type.GetTypeFromHandle(j.TypeHandleResolver.ResolveHandle(33554478)), Convert.ToBase64String(license))
                End If
            Catch
            End Try
            ' The hash comes from a resource string and is the only input for building each of the
            ' three file paths below.
            Dim hash As String = ProtectedLicenseProvider.ComputeHexHash(d.ControlResources.GetString(220))
            Try
                Dim runtimePath As String = ProtectedLicenseProvider.BuildRuntimeLicenseMessage(hash)
                ProtectedLicenseProvider.WriteAllBytesToFile(runtimePath, license)
                If source IsNot Nothing Then
                    Dim warningPath As String = ProtectedLicenseProvider.BuildLicenseWarningMessage(hash)
                    ' The companion file holds two lines: the source path, then the Base64 of the
                    ' encoded bytes.
                    Dim contents As String() = {source, Convert.ToBase64String(d.ControlResources.Encode(license))}
                    File.WriteAllLines(warningPath, contents)
                End If
            Catch ex As Exception
                Try
                    Dim tempPath As String = ProtectedLicenseProvider.BuildTempLicenseMessage(hash)
                    ProtectedLicenseProvider.WriteAllBytesToFile(tempPath, license)
                Catch
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' Returns the provider's shared EmptyBuffer, not any saved license.
        ''' </summary>
        Public Shared Function GetLicenseBytes() As Byte()
            Return ProtectedLicenseProvider.EmptyBuffer
        End Function

        ''' <summary>
        ''' Passes the key string as the license-key argument, while the byte overload passes its
        ''' data as the byte argument instead; the checks then run inside the same lock.
        ''' </summary>
        Public Shared Sub StoreLicense(ByVal licenseKey As String)
            SyncLock ProtectedLicenseProvider.SyncRoot
                Call New ProtectedLicenseProvider().ValidateLicense(LicenseManager.CurrentContext, Type.GetTypeFromHandle(j.TypeHandleResolver.ResolveHandle(33554523)), Nothing, True, True, False, False, String.Empty, licenseKey, Nothing, False, False, False)
                RunLicenseChecks()
            End SyncLock
        End Sub

        Public Shared Sub StoreLicense(ByVal license As Byte())
            SyncLock ProtectedLicenseProvider.SyncRoot
                Call New ProtectedLicenseProvider().ValidateLicense(LicenseManager.CurrentContext, Type.GetTypeFromHandle(j.TypeHandleResolver.ResolveHandle(33554523)), Nothing, True, True, False, False, String.Empty, String.Empty, license, False, False, False)
                RunLicenseChecks()
            End SyncLock
        End Sub

        Public Sub New()
            MyBase.New()
            i.Bootstrap2.Initialize()
        End Sub

        ''' <summary>
        ''' Runs i.Bootstrap2.Initialize before any field is set, so that call cannot rely on these
        ''' fields.
        ''' </summary>
        Shared Sub New()
            i.Bootstrap2.Initialize()
            _state = New LicenseState()
            _isValidated = False
            _isRevoked = False
            _licenseTimer = Nothing
            _refreshTimer = Nothing
            _hasRefreshed = False
        End Sub

        Friend Delegate Sub ActionHandler()

        Public Delegate Sub NotifyHandler()
    End Class
End Namespace
