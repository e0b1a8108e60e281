' Supplies a component-model license provider: GetLicense either starts a background license check
' or, for design-time contexts, runs the check synchronously. In both cases
' Diagnostics.LicenseRegistry.InvokeMarkedMethods runs once the check finishes. All provider state
' is shared and seeded by the static constructor. IsLicenseActive guards re-entry into GetLicense,
' and SyncRoot keeps the worker's check and the one from InitializeLicenseState from overlapping.
' Win32 file, process, window and adapter functions are imported, and helpers build error messages
' and hex strings from Internal2.ResourceStrings values.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Licensing

    <DesignTimeVisible(False)>
    Partial Friend Class ActivationLicenseProvider
        Inherits LicenseProvider

        ''' <summary>
        ''' Compared with GetProbeResult in GetLicense; while the two differ, runtime license
        ''' requests go to the background worker instead of being checked inline.
        ''' </summary>
        Private Const ProbeToken As Integer = 1718264361
        Private Const SignedScale As Double = 4.656612873077393E-10
        Private Const UnsignedScale As Double = 2.3283064365386963E-10

        Private Const SeedA As UInteger = 842502087UI
        Private Const SeedB As UInteger = 3579807591UI
        Private Const SeedC As UInteger = 273326509UI

        Private Const Bit30Mask As UInteger = 1073741824UI
        Private Const SignBitMask As UInteger = 2147483648UI

        Private Const StateOne As UInteger = 1UI
        Private Const StateTwo As UInteger = 2UI

        Private Const StepOne As UInteger = 1UI
        Private Const StepTwo As UInteger = 2UI
        Private Const StepThree As UInteger = 3UI
        Private Const StepFour As UInteger = 4UI

        ''' <summary>
        ''' Taken around CheckLicenseFromServer and InvokeMarkedMethods by the worker handlers and
        ''' InitializeLicenseState, so those calls never overlap; the inline check in GetLicense
        ''' does not take it.
        ''' </summary>
        Friend Shared SyncRoot As Object
        Friend Shared StateLock As Object

        Private Shared PrimaryTable As SortedList
        Private Shared SecondaryTable As SortedList
        ''' <summary>
        ''' Re-entry guard for GetLicense: while True, GetLicense returns a new ProviderLicense at
        ''' once without checking. Only the synchronous path in GetLicense sets it back to False.
        ''' </summary>
        Private Shared IsLicenseActive As Boolean
        ''' <summary>
        ''' Set by InitializeLicenseState before its check, so later calls skip the check.
        ''' </summary>
        Private Shared IsInitialized As Boolean

        Friend Shared EncodedBlob As Byte()

        Private StateWordA As UInteger
        Private StateWordB As UInteger
        Private StateWordC As UInteger
        Private StateWordD As UInteger
        Private StateWordE As UInteger

        Friend Shared EncryptionKey As Byte()
        Friend Shared EncryptionIv As Byte()

        Friend Shared KeyPrefix As String
        Friend Shared LicenseTextHash As String

        Private Shared ExpiryTimer As System.Timers.Timer

        Private Shared LastCheckTime As DateTime
        Private Shared CachedPayload As Byte()

        Private Shared IsLicenseValid As Boolean
        Private Shared UserName As String
        Private Shared CompanyName As String
        Private Shared ProductCode As String
        Private Shared ActivationKey As String
        Private Shared IsTrialMode As Boolean

        Private Shared IsDesignerMode As Boolean

        Private Shared ContextLock As Object

        Private Shared IsBusy As Boolean

        Friend Shared ExpiryTimerEnabled As Boolean
        Friend Shared ExpiryTimerDelay As Integer
        Friend Shared CurrentState As LicenseInfo

        Private Shared FilePath As String
        Friend Shared DefaultFileName As String
        Friend Shared AlternateFileName As String

        ''' <summary>
        ''' Each Has* flag pairs with the string declared just before it; the static constructor
        ''' starts every pair as an empty string and False.
        ''' </summary>
        Private Shared SessionToken As String
        Private Shared HasSessionToken As Boolean
        Private Shared ServerNonce As String
        Private Shared HasServerNonce As Boolean
        Private Shared ClientId As String
        Private Shared HasClientId As Boolean
        Private Shared ClientSecret As String
        Private Shared HasClientSecret As Boolean
        Private Shared ProductName As String
        Private Shared HasProductName As Boolean
        Private Shared VendorName As String
        Private Shared HasVendorName As Boolean
        Private Shared ContactEmail As String
        Private Shared HasContactEmail As Boolean
        Private Shared ContactPhone As String
        Private Shared HasContactPhone As Boolean
        Private Shared SupportUrl As String
        Private Shared HasSupportUrl As Boolean

#Region "API-Funktions"

        <DllImport("user32.dll", EntryPoint:="EnableWindow")>
        Friend Shared Function EnableWindow(ByVal p0 As IntPtr, ByVal p1 As Boolean) As Boolean
        End Function

        ''' <summary>
        ''' IntPtr.Zero as p0 means the current executable; p2 is the buffer capacity in characters,
        ''' so the StringBuilder must be created with at least that capacity.
        ''' </summary>
        <DllImport("kernel32.dll", EntryPoint:="GetModuleFileName", SetLastError:=True)>
        Public Shared Function GetModuleFileName(<[In]> ByVal p0 As IntPtr, <Out> ByVal p1 As StringBuilder, <[In], MarshalAs(UnmanagedType.U4)> ByVal p2 As Integer) As UInteger
        End Function

        <DllImport("kernel32.dll", EntryPoint:="TerminateProcess", CharSet:=CharSet.Auto, SetLastError:=True)>
        Friend Shared Function TerminateProcess(ByVal p0 As IntPtr, ByVal p1 As Integer) As Boolean
        End Function

        <DllImport("kernel32.dll", EntryPoint:="GetCurrentProcess", CharSet:=CharSet.Ansi, SetLastError:=True)>
        Friend Shared Function GetCurrentProcess() As IntPtr
        End Function

        ''' <summary>
        ''' GetFileSize, ReadFile, WriteFile and CloseHandle take the handle as UInteger, matching
        ''' the CreateFile declaration; OpenFileHandle returns the same Win32 call's handle as
        ''' IntPtr instead.
        ''' </summary>
        <DllImport("kernel32", EntryPoint:="GetFileSize", SetLastError:=True)>
        Private Shared Function GetFileSize(ByVal p0 As UInteger, ByVal p1 As IntPtr) As UInteger
        End Function

        <DllImport("kernel32", EntryPoint:="ReadFile", SetLastError:=True)>
        Private Shared Function ReadFile(ByVal p0 As UInteger, ByVal p1 As Byte(), ByVal p2 As UInteger, ByRef p3 As UInteger, ByVal p4 As IntPtr) As UInteger
        End Function

        <DllImport("kernel32", EntryPoint:="CreateFile", SetLastError:=True)>
        Private Shared Function CreateFile(ByVal p0 As String, ByVal p1 As UInteger, ByVal p2 As UInteger, ByVal p3 As IntPtr, ByVal p4 As UInteger, ByVal p5 As UInteger, ByVal p6 As IntPtr) As UInteger
        End Function

        <DllImport("kernel32.dll", EntryPoint:="CreateFile")>
        Private Shared Function OpenFileHandle(ByVal p0 As String, ByVal p1 As UInteger, ByVal p2 As Integer, ByVal p3 As IntPtr, ByVal p4 As Integer, ByVal p5 As Integer, ByVal p6 As IntPtr) As IntPtr
        End Function

        <DllImport("kernel32.dll", EntryPoint:="WriteFile", SetLastError:=True)>
        Private Shared Function WriteFile(ByVal p0 As UInteger, ByVal p1 As Byte(), ByVal p2 As UInteger, ByRef p3 As UInteger, ByVal p4 As IntPtr) As Boolean
        End Function

        <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)>
        Private Shared Function CloseHandle(ByVal p0 As UInteger) As Boolean
        End Function

        ' Get the IP-addresses
        <DllImport("iphlpapi.dll", EntryPoint:="GetAdaptersInfo", CharSet:=CharSet.Ansi)>
        Friend Shared Function GetAdaptersInfo(ByVal p0 As IntPtr, ByRef p1 As Long) As Integer
        End Function

#End Region

        ''' <summary>
        ''' Runs once, before first use of any shared member, so the lock objects exist before
        ''' GetLicense or InitializeLicenseState synchronize on SyncRoot.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Shared Sub New()
            SyncRoot = New Object()
            StateLock = New Object()
            PrimaryTable = New SortedList()
            SecondaryTable = New SortedList()
            IsLicenseActive = False
            IsInitialized = False
            EncodedBlob = New Byte() {}

            ' VB array bounds are upper indexes, so these allocate a 32-byte key buffer and a
            ' 16-byte IV buffer.
            EncryptionKey = New Byte(31) {}
            EncryptionIv = New Byte(15) {}

            KeyPrefix = ""
            LicenseTextHash = ""
            CachedPayload = New Byte() {}
            IsLicenseValid = False
            UserName = String.Empty
            CompanyName = String.Empty
            ProductCode = String.Empty
            ActivationKey = String.Empty
            IsTrialMode = False
            IsDesignerMode = False
            ContextLock = New Object()
            IsBusy = False
            ExpiryTimerEnabled = False
            ExpiryTimerDelay = -1
            CurrentState = Nothing

            ' FilePath alone starts as Nothing rather than an empty string, so code reading it
            ' must handle Nothing.
            FilePath = Nothing
            DefaultFileName = ""
            AlternateFileName = ""
            SessionToken = ""
            HasSessionToken = False
            ServerNonce = ""
            HasServerNonce = False

            ClientId = ""
            HasClientId = False
            ClientSecret = ""
            HasClientSecret = False
            ProductName = ""
            HasProductName = False
            VendorName = ""
            HasVendorName = False
            ContactEmail = ""

            HasContactEmail = False
            ContactPhone = ""
            HasContactPhone = False
            SupportUrl = ""
            HasSupportUrl = False
        End Sub

        ''' <summary>
        ''' Returns 0, which differs from ProbeToken, so the test in GetLicense picks the background
        ''' worker for every runtime context.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Function GetProbeResult() As Integer
            Return 0
        End Function

#Region "Backgroundworker for more resillience"

        ''' <summary>
        ''' DoWork handler, run on a thread-pool thread. Unpacks the four-element array built in
        ''' GetLicense in the order context, type, instance, allowExceptions. TryCast leaves ctx or
        ''' type as Nothing when an element has the wrong type, while CBool throws if the fourth
        ''' element cannot convert; an exception here surfaces as the completed event's Error.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Sub RunLicenseWork(ByVal sender As Object,
                                   ByVal e As DoWorkEventArgs)
            Dim args As Object() = DirectCast(e.Argument, Object())

            Dim ctx As LicenseContext = TryCast(args(0),
                                                LicenseContext)
            Dim type As Type = TryCast(args(1), Type)
            Dim instance As Object = args(2)
            Dim allow As Boolean = CBool(args(3))

            SyncLock SyncRoot
                ' The License returned is stored in e.Result, which OnLicenseWorkCompleted does
                ' not read.
                e.Result = CheckLicenseFromServer(ctx, type, instance, allow, False, False, False, "", "", Nothing, False, False, False)
            End SyncLock

        End Sub

        ''' <summary>
        ''' BackgroundWorker raises this on the context captured by RunWorkerAsync, which is the UI
        ''' thread when GetLicense was called from one. It runs InvokeMarkedMethods under SyncRoot
        ''' whether or not the work threw.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Sub OnLicenseWorkCompleted(ByVal sender As Object,
                                           ByVal e As RunWorkerCompletedEventArgs)
            SyncLock SyncRoot
                Global.Diagnostics.LicenseRegistry.InvokeMarkedMethods()
            End SyncLock
        End Sub

#End Region

#Region "Public Function / Functions of the licensing"

        ''' <summary>
        ''' Runtime example: with IsLicenseActive False, the call sets the flag, starts the worker
        ''' and returns a placeholder license at once. Design-time example: licensing becomes False,
        ''' the probe branch does nothing, and the check runs inline; the flag is then cleared and
        ''' marked methods run before the check's license is returned.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Overrides Function GetLicense(ByVal context As LicenseContext,
                                             ByVal type As Type,
                                             ByVal instance As Object,
                                             ByVal allowExceptions As Boolean
                                            ) As License

            ' Set before the re-entry test, so every call sets it, including calls that return
            ' early.
            Global.Diagnostics.LicenseRegistry.IsDisabled = True

            If IsLicenseActive Then
                Return New ProviderLicense(Me, "")
            End If

            ' Claimed before any work. On the background path this method never clears it, so
            ' later calls take the early return above.
            IsLicenseActive = True

            Dim licensing As Boolean = True

            ' A Nothing context counts as runtime, so licensing stays True.
            If ((context IsNot Nothing) _
                        AndAlso (context.UsageMode = LicenseUsageMode.Designtime)) Then licensing = False

            Dim backWorker As BackgroundWorker
            Dim _null As License

            If GetProbeResult() <> ProbeToken Then
                If licensing Then
                    backWorker = New BackgroundWorker()
                    AddHandler backWorker.DoWork, AddressOf _
                        RunLicenseWork

                    AddHandler backWorker.RunWorkerCompleted, AddressOf _
                        OnLicenseWorkCompleted

                    ' The element order here must match the unpacking in RunLicenseWork.
                    backWorker.RunWorkerAsync(
                       New Object() {context, type, instance, allowExceptions})

                    Return New ProviderLicense(Me, "")
                End If

            End If

            ' Reached only when licensing is False, because the probe comparison always holds;
            ' allowExceptions is passed through unchanged.
            _null = CheckLicenseFromServer(
                        context, type, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)

            IsLicenseActive = False

            Global.Diagnostics.LicenseRegistry.InvokeMarkedMethods()

            Return _null
        End Function

        ''' <summary>
        ''' One-time check with no license context; it passes a fresh provider, True as the instance
        ''' and True for allowExceptions. Because IsInitialized is set before the lock is taken, a
        ''' later call returns without waiting for this check.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub InitializeLicenseState()

            If (Not IsInitialized) Then

                IsInitialized = True

                SyncLock SyncRoot
                    Call New ActivationLicenseProvider().CheckLicenseFromServer(Nothing, GetType(ActivationLicenseProvider), True, True, False, False, False, "", "", Nothing, False, False, False)
                    Global.Diagnostics.LicenseRegistry.InvokeMarkedMethods()
                End SyncLock

            End If

        End Sub

#End Region

#Region "Read information about the kernel and put it in a string for further use"

        ''' <summary>
        ''' The format comes from Internal2.ResourceStrings.hn(524). Placeholder 0 gets
        ''' GetLicenseDirectory's result for the current LicenseManager context. Placeholder 1 gets
        ''' the assembly name, then the hn(528) value, then dsk.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function FormatUsageError(ByVal dsk As String) As String

            Dim execName As String = GetLicenseDirectory(LicenseManager.CurrentContext)

            Return _
              String.Format(Internal2.ResourceStrings.hn(524),
                            (execName),
                            (GetType(ActivationLicenseProvider).Assembly.GetName().Name &
                             Internal2.ResourceStrings.hn(528) & dsk))

        End Function

        ''' <summary>
        ''' Same layout as FormatUsageError, but with the format from hn(532) and exp as the
        ''' trailing text.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function FormatRuntimeError(ByVal exp As String) As String

            Dim execName As String = GetLicenseDirectory(LicenseManager.CurrentContext)

            Return _
              String.Format(Internal2.ResourceStrings.hn(532),
                            (execName),
                            (GetType(ActivationLicenseProvider).Assembly.GetName().Name &
                             Internal2.ResourceStrings.hn(528) & exp))

        End Function

        ''' <summary>
        ''' Uses the hn(524) format like FormatUsageError, but puts the user temp directory from
        ''' Path.GetTempPath where the license directory would go.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function FormatTempFileError(ByVal exp As String) As String

            Return String.Format(Internal2.ResourceStrings.hn(524),
                                          (Path.GetTempPath()),
                                          (GetType(ActivationLicenseProvider).Assembly.GetName().Name &
                                          Internal2.ResourceStrings.hn(528) & exp))

        End Function

        ''' <summary>
        ''' Returns String.Empty for Nothing or an empty name without calling hk. Otherwise the name
        ''' is encoded with the platform default encoding and passed to hk. BitConverter.ToString
        ''' renders the resulting bytes as uppercase hex pairs joined by dashes, so {&amp;H1F,
        ''' &amp;HA0} becomes 1F-A0. Every occurrence of the hn(536) value is then removed.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function HashToHexString(ByVal fnam As String) As String

            If (fnam Is Nothing OrElse fnam.Length = 0) Then Return String.Empty

            Dim buf() As Byte = Encoding.Default.GetBytes(fnam)

            Dim hash() As Byte = Internal2.ResourceStrings.hk(buf)

            Return ((BitConverter.ToString(hash)).
                    Replace(Internal2.ResourceStrings.hn(536), ""))

        End Function

#End Region

    End Class

End Namespace
