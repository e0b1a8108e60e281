' Supplies component licenses by running a permission check, either inline at design time or on a
' BackgroundWorker at run time, and hands back a pending license while the background check is
' still running. Each check path finishes by calling Protection.HostContext.Process, and most
' checks are serialized on the shared [SyncLock] object. All shared state is set up once in the
' static constructor. Helper functions build license file paths in the folder of the
' calmeZoControls assembly or in the temp folder, and turn strings into hex hashes. A per-instance
' xorshift generator produces 31-bit pseudo-random integers after SeedRandom sets its state.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Licensing

    <DesignTimeVisible(False)>
    Partial Friend Class LicenseKeyProvider
        Inherits LicenseProvider

        ''' <summary>
        ''' Compared in GetLicense with the value of GetNullCode. Because GetNullCode returns 0 and
        ''' this value is not 0, the comparison always takes the background branch outside design
        ''' time.
        ''' </summary>
        Private Const MagicSeed As Integer = 1718264361
        Private Const RandomScaleHigh As Double = 4.656612873077393E-10
        Private Const RandomScaleLow As Double = 2.3283064365386963E-10
        ''' <summary>
        ''' Starting values for RandomStateB, RandomStateC and RandomStateD, which SeedRandom
        ''' assigns on every reseed, so only RandomStateA depends on the caller's seed.
        ''' </summary>
        Private Const InitialSeedA As UInteger = 842502087UI
        Private Const InitialSeedB As UInteger = 3579807591UI
        Private Const InitialSeedC As UInteger = 273326509UI
        Private Const Bit30Mask As UInteger = 1073741824UI
        Private Const SignBitMask As UInteger = 2147483648UI
        Private Const ValueOne As UInteger = 1UI
        Private Const ValueTwo As UInteger = 2UI
        Private Const ModeOne As UInteger = 1UI
        Private Const ModeTwo As UInteger = 2UI
        Private Const ModeThree As UInteger = 3UI
        Private Const ModeFour As UInteger = 4UI
        ''' <summary>
        ''' Held by DoLicenseWork, OnLicenseWorkCompleted and EnsureInitialized, so that a check and
        ''' the Process call that follows it do not interleave across threads.
        ''' </summary>
        Friend Shared [SyncLock] As Object
        Friend Shared CacheLock As Object
        Private Shared PropertyTable As SortedList
        Private Shared ValueTable As SortedList
        ''' <summary>
        ''' Reentrancy guard for GetLicense: while it is True, further calls return a pending
        ''' license at once instead of starting another check.
        ''' </summary>
        Private Shared IsLicensing As Boolean
        ''' <summary>
        ''' Set before EnsureInitialized takes the lock, so that method runs its check at most once
        ''' per process from its own path.
        ''' </summary>
        Private Shared IsDesignTimeChecked As Boolean
        Friend Shared KeyBytes As Byte()
        ''' <summary>
        ''' Xorshift state words A to D, which SeedRandom sets and NextRandom rotates on each call.
        ''' They are per instance, unlike the shared fields around them.
        ''' </summary>
        Private RandomStateA As UInteger
        Private RandomStateB As UInteger
        Private RandomStateC As UInteger
        Private RandomStateD As UInteger
        Private RandomStateE As UInteger
        Friend Shared EncryptionKey As Byte()
        Friend Shared EncryptionIv As Byte()
        Friend Shared HeaderText As String
        Friend Shared FooterText As String
        Private Shared RefreshTimer As System.Timers.Timer
        Private Shared LastRefreshTime As DateTime
        Private Shared EmptyBuffer As Byte()
        Private Shared IsCheckPending As Boolean
        Private Shared ProductKey As String
        Private Shared CompanyName As String
        Private Shared LicenseKey2 As String
        Private Shared ProductName As String
        Private Shared IsActivated2 As Boolean
        Private Shared IsExpired As Boolean
        Private Shared ExpiryLock As Object
        Private Shared IsEnabled As Boolean
        Friend Shared IsLoaded As Boolean
        ''' <summary>
        ''' Starts at -1 in the static constructor rather than 0.
        ''' </summary>
        Friend Shared RetryCount As Integer
        Friend Shared CurrentLicense As LicenseData2
        Private Shared LicenseFilePath As String
        Friend Shared LastKey As String
        Friend Shared DerivedKey As String
        Private Shared ErrorText As String
        Private Shared HasError As Boolean
        Private Shared NoticeText As String
        Private Shared HasNotice As Boolean
        Private Shared TitleText As String
        Private Shared HasTitle As Boolean
        Private Shared MessageText As String
        Private Shared HasMessage As Boolean
        Private Shared DetailText As String
        Private Shared HasDetail As Boolean
        Private Shared LabelText As String
        Private Shared HasLabel As Boolean
        Private Shared HelpText As String
        Private Shared HasHelp As Boolean
        Private Shared StatusText As String
        Private Shared HasStatus As Boolean
        Private Shared SupportText As String
        Private Shared HasSupport As Boolean

        <DllImport("user32.dll", EntryPoint:="EnableWindow")>
        Friend Shared Function EnableWindow(hwnd As IntPtr, e As Boolean) As Boolean
        End Function

        ''' <summary>
        ''' The return value is the number of characters copied into buffer, and it is 0 on failure,
        ''' with the error available through SetLastError.
        ''' </summary>
        <DllImport("kernel32.dll", EntryPoint:="GetModuleFileName", SetLastError:=True)>
        Public Shared Function GetModuleFileName(<[In]()> handle As IntPtr, <Out()> buffer As StringBuilder, <[In](), MarshalAs(UnmanagedType.U4)> size As Integer) As UInteger
        End Function

        <DllImport("kernel32.dll", EntryPoint:="TerminateProcess", CharSet:=CharSet.Auto, SetLastError:=True)>
        Friend Shared Function TerminateProcess(handle As IntPtr, code As Integer) As Boolean
        End Function

        <DllImport("kernel32.dll", EntryPoint:="GetCurrentProcess", CharSet:=CharSet.Ansi, SetLastError:=True)>
        Friend Shared Function GetCurrentProcess() As IntPtr
        End Function

        <DllImport("kernel32", EntryPoint:="GetFileSize", SetLastError:=True)>
        Private Shared Function GetFileSize(hFile As UInteger, lpReserved As IntPtr) As UInteger
        End Function

        <DllImport("kernel32", EntryPoint:="ReadFile", SetLastError:=True)>
        Private Shared Function ReadFile(hFile As UInteger, lpBuffer As Byte(), nNumberOfBytesToRead As UInteger, ByRef lpNumberOfBytesRead As UInteger, lpOverlapped As IntPtr) As UInteger
        End Function

        <DllImport("kernel32", EntryPoint:="CreateFile", SetLastError:=True)>
        Private Shared Function CreateFile(lpFileName As String, dwDesiredAccess As UInteger, dwShareMode As UInteger, lpSecurityAttributes As IntPtr, dwCreationDisposition As UInteger, dwFlagsAndAttributes As UInteger, hTemplateFile As IntPtr) As UInteger
        End Function

        ''' <summary>
        ''' A second CreateFile declaration that returns the handle as IntPtr and takes plain
        ''' Integer flags, unlike the UInteger-handle form above.
        ''' </summary>
        <DllImport("kernel32.dll", EntryPoint:="CreateFile")>
        Private Shared Function CreateFileRaw(name As String, dwDesiredAccess As UInteger, dwShareMode As Integer, pSecurityAttributes As IntPtr, dwCreationDisposition As Integer, dwFlagsAndAttributes As Integer, hTemplateFile As IntPtr) As IntPtr
        End Function

        <DllImport("kernel32.dll", EntryPoint:="WriteFile", SetLastError:=True)>
        Private Shared Function WriteFile(hFile As UInteger, lpBuffer As Byte(), nNumberOfBytesToWrite As UInteger, ByRef lpNumberOfBytesWritten As UInteger, lpOverlapped As IntPtr) As Boolean
        End Function

        <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)>
        Private Shared Function CloseHandle(hObject As UInteger) As Boolean
        End Function

        ''' <summary>
        ''' length is passed by reference, so the native call can report the buffer size it needs
        ''' back through it.
        ''' </summary>
        <DllImport("iphlpapi.dll", EntryPoint:="GetAdaptersInfo", CharSet:=CharSet.Ansi)>
        Friend Shared Function GetAdaptersInfo(info As IntPtr, ByRef length As Long) As Integer
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Shared Sub New()
            [SyncLock] = New Object()
            CacheLock = New Object()
            PropertyTable = New SortedList()
            ValueTable = New SortedList()
            IsLicensing = False
            IsDesignTimeChecked = False
            ' Zero-length arrays, so code reading KeyBytes or EmptyBuffer sees an empty array
            ' rather than Nothing.
            KeyBytes = New Byte(-1) {}
            ' Placeholder key material
            EncryptionKey = New Byte(31) {}
            EncryptionIv = New Byte(15) {}
            HeaderText = ""
            FooterText = ""
            EmptyBuffer = New Byte(-1) {}
            IsCheckPending = False
            ProductKey = String.Empty
            CompanyName = String.Empty
            LicenseKey2 = String.Empty
            ProductName = String.Empty
            IsActivated2 = False
            IsExpired = False
            ExpiryLock = New Object()
            IsEnabled = False
            IsLoaded = False
            RetryCount = -1
            CurrentLicense = Nothing
            LicenseFilePath = Nothing
            LastKey = ""
            DerivedKey = ""
            ErrorText = ""
            HasError = False
            NoticeText = ""
            HasNotice = False
            TitleText = ""
            HasTitle = False
            MessageText = ""
            HasMessage = False
            DetailText = ""
            HasDetail = False
            LabelText = ""
            HasLabel = False
            HelpText = ""
            HasHelp = False
            StatusText = ""
            HasStatus = False
            SupportText = ""
            HasSupport = False
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Function GetNullCode() As Integer
            Return 0
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Sub DoLicenseWork(sender As Object, e As DoWorkEventArgs)
            ' The array layout must match the one built in GetLicense: context, type, instance,
            ' allowExceptions. The DirectCast of element 3 throws if that element is not a
            ' Boolean.
            Dim args As Object() = DirectCast(e.Argument, Object())
            Dim licenseContext As LicenseContext = TryCast(args(0), LicenseContext)
            Dim licensedType As Type = TryCast(args(1), Type)
            Dim licensedInstance As Object = args(2)
            Dim allowExceptions As Boolean = DirectCast(args(3), Boolean)
            SyncLock [SyncLock]
                ' Whatever CheckPermission returns becomes the Result of the
                ' RunWorkerCompletedEventArgs seen by OnLicenseWorkCompleted.
                e.Result = CheckPermission(licenseContext, licensedType, licensedInstance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)
            End SyncLock
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Sub OnLicenseWorkCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
            SyncLock [SyncLock]
                ' Runs after the background check finishes. BackgroundWorker raises this event on
                ' the synchronization context that started it, which is the UI thread for a
                ' WinForms caller.
                Protection.HostContext.Process()
            End SyncLock
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Overrides Function GetLicense(context As LicenseContext, type As Type, instance As Object, allowExceptions As Boolean) As License
            ' Set on every call, before the reentrancy guard, so it is True even when a pending
            ' license is returned.
            Protection.HostContext.DesignTime = True
            If IsLicensing Then
                Return New PendingLicense(Me, "")
            End If
            IsLicensing = True
            Dim flagCheck As Boolean = True
            ' A Nothing context counts as run time, so it takes the background path.
            If context IsNot Nothing AndAlso context.UsageMode = LicenseUsageMode.Designtime Then
                flagCheck = False    ' Check if it is running at design time.
            End If
            If GetNullCode() <> MagicSeed Then
                If flagCheck Then
                    Dim validateWorker As BackgroundWorker = New BackgroundWorker()
                    AddHandler validateWorker.DoWork, AddressOf DoLicenseWork
                    AddHandler validateWorker.RunWorkerCompleted, AddressOf OnLicenseWorkCompleted
                    validateWorker.RunWorkerAsync(New Object() {context, type, instance, allowExceptions})
                    ' The caller gets a placeholder right away, and the real result stays inside
                    ' the worker.
                    Return New PendingLicense(Me, "")
                End If
            End If
            ' Reached only in design-time mode. The check runs inline, then the guard is cleared
            ' so later design-time calls check again.
            Dim checkLicense As License = CheckPermission(context, type, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)
            IsLicensing = False
            Protection.HostContext.Process()
            Return checkLicense
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub EnsureInitialized()
            If Not IsDesignTimeChecked Then
                IsDesignTimeChecked = True
                SyncLock [SyncLock]
                    ' Uses a throwaway provider instance with no context, passing True as the
                    ' licensed instance and True for allowExceptions. Its result is discarded.
                    Call New LicenseKeyProvider().CheckPermission(Nothing, GetType(calmeZoControls), CObj(True), True, False, False, False, "", "", Nothing, False, False, False)
                    Protection.HostContext.Process()
                End SyncLock
            End If
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function BuildLicenseMessage(message As String) As String
            Dim licenseDirectory As String = GetLicenseDirectory(LicenseManager.CurrentContext)
            ' For example, directory C:\App, assembly name Lib and message x give
            ' C:\App\Lib_x.lic. The parts are joined with a literal backslash, not with
            ' Path.Combine.
            Return String.Format("{0}\{1}.lic", licenseDirectory, (GetType(calmeZoControls).Assembly.GetName().Name & "_" & message))
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function BuildContextMessage(message As String) As String
            Dim licenseDirectory As String = GetLicenseDirectory(LicenseManager.CurrentContext)
            ' Same naming as BuildLicenseMessage but with the .licx extension.
            Return String.Format("{0}\{1}.licx", licenseDirectory, (GetType(calmeZoControls).Assembly.GetName().Name & "_" & message))
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function BuildTempMessage(message As String) As String
            ' Same name pattern as BuildLicenseMessage, but placed in the current user's temp
            ' folder instead of the assembly folder.
            Return String.Format("{0}\{1}.lic", System.IO.Path.GetTempPath(), (GetType(calmeZoControls).Assembly.GetName().Name & "_" & message))
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function ToHexHash(val As String) As String
            If val Is Nothing OrElse val.Length = 0 Then
                Return String.Empty
            End If
            ' Encoding.Default is the system ANSI code page, so the same non-ASCII string can
            ' produce different bytes, and so a different hash, on machines with different code
            ' pages.
            Dim bytes As Byte() = Encoding.Default.GetBytes(val)
            Dim hashedBytes As Byte() = Resources2.ResourceStrings.GenerateHash(bytes)
            ' BitConverter gives pairs such as 0A-FF. Removing the dashes yields uppercase hex
            ' such as 0AFF, two characters per hash byte.
            Return BitConverter.ToString(hashedBytes).Replace("-", "")
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetLicenseDirectory(licenseContext As LicenseContext) As String
            Dim loadFolder As String = Nothing
            If licenseContext IsNot Nothing Then
                ' When the context offers no ITypeResolutionService, GetService returns Nothing
                ' and the design-time lookup is skipped.
                Dim resolver As System.ComponentModel.Design.ITypeResolutionService = DirectCast(licenseContext.GetService(GetType(System.ComponentModel.Design.ITypeResolutionService)), System.ComponentModel.Design.ITypeResolutionService)
                If resolver IsNot Nothing Then    ' If running in an IDE at design time, use the ITypeResolutionService.
                    loadFolder = System.IO.Path.GetDirectoryName(resolver.GetPathOfAssembly(GetType(calmeZoControls).Assembly.GetName()))
                End If
            End If
            If loadFolder IsNot Nothing Then
                Return loadFolder
            End If
            loadFolder = GetType(calmeZoControls).Assembly.CodeBase
            If loadFolder.StartsWith("file:///") Then
                loadFolder = loadFolder.Replace("file:///", "")
            Else
                loadFolder = GetType(calmeZoControls).Module.FullyQualifiedName
            End If
            Return System.IO.Path.GetDirectoryName(loadFolder)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Sub SeedRandom(seed As Integer)
            ' Keeps the seed's 32-bit pattern, so a seed of -1 becomes 4294967295 rather than
            ' overflowing the UInteger conversion.
            RandomStateA = CUInt(CLng(seed) And &HFFFFFFFFL)
            RandomStateB = InitialSeedA
            RandomStateC = InitialSeedB
            RandomStateD = InitialSeedC
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Function NextRandom() As Integer
            ' One step of the xorshift128 generator with shifts 11, 19 and 8. The oldest word is
            ' mixed into the new D while A to C move down one place.
            Dim result As UInteger = RandomStateA Xor (RandomStateA << 11)
            RandomStateA = RandomStateB
            RandomStateB = RandomStateC
            RandomStateC = RandomStateD
            RandomStateD = RandomStateD Xor (RandomStateD >> 19) Xor (result Xor (result >> 8))
            ' Clears the top bit so the value fits a non-negative Integer.
            Dim temp As UInteger = RandomStateD And &H7FFFFFFFUI
            ' Rejects 2147483647 by drawing again, so results range from 0 to 2147483646.
            If temp = &H7FFFFFFFUI Then
                Return NextRandom()
            End If
            Return CInt(temp)
        End Function

    End Class

End Namespace
