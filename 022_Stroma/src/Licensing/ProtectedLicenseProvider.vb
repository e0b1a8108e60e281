' Implements a component-model license provider that resolves a license for a requested type and
' then runs the checks in LicenseGate. At runtime, when ReadCheckValue does not return
' ExpectedCheckValue, the work moves to a BackgroundWorker and the caller gets an empty-key
' RuntimeLicense at once. Otherwise it runs inline. Both paths call the extended GetLicense
' overload under SyncRoot, and the shared flag _isLicensing stops nested calls from recursing.
' Helpers build warning text from ControlResources strings, hash strings to hex, find the
' licensing directory, and seed a four-word UInteger state.
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Licensing
<DesignTimeVisible(False)> _
Partial Friend Class ProtectedLicenseProvider
	Inherits LicenseProvider

	' Constants
	Private Const ExpectedCheckValue As Integer = 1718264361
	''' <summary>
	''' Equals 1/2^31, so multiplying a non-negative Int32 by it gives a value in [0, 1).
	''' </summary>
	Private Const ReciprocalInt32Range As Double = 4.656612873077393E-10
	''' <summary>
	''' Equals 1/2^32, so multiplying a UInteger by it gives a value in [0, 1).
	''' </summary>
	Private Const ReciprocalUInt32Range As Double = 2.3283064365386963E-10
	Private Const InitialStateA As UInteger = 842502087UI
	Private Const InitialStateC As UInteger = 3579807591UI
	Private Const InitialStateD As UInteger = 273326509UI
	Private Const HighBitMask30 As UInteger = 1073741824UI
	Private Const SignBitMask As UInteger = 2147483648UI
	Private Const FlagOne As UInteger = 1UI
	Private Const FlagTwo As UInteger = 2UI
	Private Const FlagOneAlt As UInteger = 1UI
	Private Const FlagTwoAlt As UInteger = 2UI
	Private Const FlagThree As UInteger = 3UI
	Private Const FlagFour As UInteger = 4UI

	' Fields
	Friend Shared SyncRoot As Object = New Object()
	''' <summary>
	''' A second lock object, separate from SyncRoot, so code guarded by one does not block code
	''' guarded by the other.
	''' </summary>
	Friend Shared SecondaryLock As Object = New Object()
	Private Shared ProviderSettings As SortedList = New SortedList()
	Private Shared LicenseCache As SortedList = New SortedList()
	Private Shared _isLicensing As Boolean = False
	Private Shared _isInitialized As Boolean = False
	''' <summary>
	''' Declaring an upper bound of -1 gives a zero-length array rather than Nothing.
	''' </summary>
	Friend Shared EmptyBuffer As Byte() = New Byte(-1) {}
	Private _randomStateA As UInteger
	Private _randomStateB As UInteger
	Private _randomStateC As UInteger
	Private _randomStateD As UInteger
	Private _bitBuffer As UInteger
	''' <summary>
	''' A 32-byte key buffer and, below it, a 16-byte IV buffer, both zero-filled until assigned.
	''' </summary>
	Friend Shared EncryptionKey As Byte() = New Byte(31) {}
	Friend Shared EncryptionIv As Byte() = New Byte(15) {}
	Friend Shared KeyPrefix As String = ""
	Friend Shared _keyHint As String = ""
	Private Shared _refreshTimer As System.Timers.Timer
	Private Shared _lastCheckTime As DateTime
	Private Shared _sessionBuffer As Byte() = New Byte(-1) {}
	Private Shared _exitHookAttached As Boolean = False
	Private Shared LicenseOwner As String = String.Empty
	Private Shared LicenseEdition As String = String.Empty
	Private Shared LicenseSerial As String = String.Empty
	Private Shared ActivationKey As String = String.Empty
	Private Shared _initialized As Boolean = False
	Private Shared _isRevoked As Boolean = False
	Private Shared _stateLock As Object = New Object()
	Private Shared _isTrialMode As Boolean = False
	Friend Shared IsActivated As Boolean = False
	''' <summary>
	''' -1 is the starting value, set before any expiry has been assigned.
	''' </summary>
	Friend Shared ExpiryDays As Integer = -1
	Friend Shared CurrentLicense As LicenseData2 = Nothing
	Private Shared _cachedEntryPath As String = Nothing
	Friend Shared LicenseKey As String = ""
	Friend Shared DerivedKey As String = ""
	Private Shared _cachedKeyB As String = ""
	Private Shared _hasDeviceId As Boolean = False
	Private Shared _activationCode As String = ""
	Private Shared _compositeLoaded As Boolean = False
	Private Shared _cachedMacAddress As String = ""
	Private Shared _hasServerUrl As Boolean = False
	Private Shared _cachedNetworkId As String = ""
	Private Shared _hasProxyUrl As Boolean = False
	Private Shared _backupUrl As String = ""
	Private Shared _hasBackupUrl As Boolean = False
	Private Shared _contactEmail As String = ""
	Private Shared _hasContactEmail As Boolean = False
	Private Shared _cachedKeyC As String = ""
	Private Shared _hasCustomMessage As Boolean = False
	Private Shared _footerText As String = ""
	Private Shared _hasFooterText As Boolean = False
	Private Shared _supportUrl As String = ""
	Private Shared _hasSupportUrl As Boolean = False

	' Native methods
	<DllImport("user32.dll", EntryPoint:="EnableWindow")> _
	Friend Shared Function EnableWindow(ByVal hWnd As IntPtr, ByVal enable As Boolean) As Boolean
	End Function

	<DllImport("kernel32.dll", EntryPoint:="GetModuleFileName", SetLastError:=True)> _
	Public Shared Function GetModuleFileName(<[In]()> ByVal hModule As IntPtr, <Out()> ByVal fileName As StringBuilder, <[In](), MarshalAs(UnmanagedType.U4)> ByVal size As Integer) As UInteger
	End Function

	<DllImport("kernel32.dll", EntryPoint:="TerminateProcess", CharSet:=CharSet.Auto, SetLastError:=True)> _
	Friend Shared Function TerminateProcess(ByVal hProcess As IntPtr, ByVal exitCode As Integer) As Boolean
	End Function

	<DllImport("kernel32.dll", EntryPoint:="GetCurrentProcess", CharSet:=CharSet.Ansi, SetLastError:=True)> _
	Friend Shared Function GetCurrentProcess() As IntPtr
	End Function

	<DllImport("kernel32", EntryPoint:="GetFileSize", SetLastError:=True)> _
	Private Shared Function GetFileSize(ByVal hFile As UInteger, ByVal fileSizeHigh As IntPtr) As UInteger
	End Function

	<DllImport("kernel32", EntryPoint:="ReadFile", SetLastError:=True)> _
	Private Shared Function ReadFile(ByVal hFile As UInteger, ByVal buffer As Byte(), ByVal bytesToRead As UInteger, ByRef bytesRead As UInteger, ByVal overlapped As IntPtr) As UInteger
	End Function

	<DllImport("kernel32", EntryPoint:="CreateFile", SetLastError:=True)> _
	Private Shared Function CreateFile(ByVal fileName As String, ByVal desiredAccess As UInteger, ByVal shareMode As UInteger, ByVal securityAttributes As IntPtr, ByVal creationDisposition As UInteger, ByVal flagsAndAttributes As UInteger, ByVal templateFile As IntPtr) As UInteger
	End Function

	''' <summary>
	''' Overload of the import above, told apart by its Integer flag parameters and its IntPtr
	''' handle return.
	''' </summary>
	<DllImport("kernel32.dll", EntryPoint:="CreateFile")> _
	Private Shared Function CreateFile(ByVal fileName As String, ByVal desiredAccess As UInteger, ByVal shareMode As Integer, ByVal securityAttributes As IntPtr, ByVal creationDisposition As Integer, ByVal flagsAndAttributes As Integer, ByVal templateFile As IntPtr) As IntPtr
	End Function

	<DllImport("kernel32.dll", EntryPoint:="WriteFile", SetLastError:=True)> _
	Private Shared Function WriteFile(ByVal hFile As UInteger, ByVal buffer As Byte(), ByVal bytesToWrite As UInteger, ByRef bytesWritten As UInteger, ByVal overlapped As IntPtr) As Boolean
	End Function

	<DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)> _
	Private Shared Function CloseHandle(ByVal hObject As UInteger) As Boolean
	End Function

	<DllImport("iphlpapi.dll", EntryPoint:="GetAdaptersInfo", CharSet:=CharSet.Ansi)> _
	Friend Shared Function GetAdaptersInfo(ByVal adapterInfo As IntPtr, ByRef bufferLength As Long) As Integer
	End Function

	' Methods
	<MethodImpl(MethodImplOptions.NoInlining)> _
	Private Shared Function ReadCheckValue() As Integer
		Return 0
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Private Sub OnLicenseWorkDoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
		' The array order must match the one packed by RunWorkerAsync in GetLicense: context,
		' type, instance, allowExceptions.
		Dim prms() As Object = DirectCast(e.Argument, Object())
		Dim Context = TryCast(prms(0), LicenseContext)
		Dim licensedType = TryCast(prms(1), Type)
		Dim Instance = prms(2)
		Dim AllowEx = CBool(prms(3))

		SyncLock SyncRoot
			' Runs on the worker thread; SyncRoot keeps it from overlapping the inline and
			' EnsureInitialized calls of the same overload.
			e.Result = GetLicense(Context, licensedType, Instance, AllowEx, False, False, False, "", "", Nothing, False, False, False)
		End SyncLock
	End Sub

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Private Sub OnLicenseWorkCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
		SyncLock SyncRoot
			' BackgroundWorker raises this event on the synchronization context that was current
			' when the worker started, or on a pool thread if there was none.
			App.Licensing.LicenseGate.RunLicenseChecks()
		End SyncLock
	End Sub

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Public Overrides Function [GetLicense](ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As License
		' Set on every entry, before the re-entrancy check, so even a nested call marks
		' LicenseGate.
		App.Licensing.LicenseGate._isRevoked = True
		If _isLicensing Then
			' A nested call made while a license is already being resolved, for example from a
			' message box shown during the check, gets an empty-key license instead of recursing.
			Return New RuntimeLicense(Me, "")	' get a license object with no license key.
		End If

		' This prevents infinite recursion with nested calls to this.
		' That occurs when the warning is a Messagebox.
		' The 2nd pass through returns a valid dt license object.
		_isLicensing = True
		Dim isRunTime As Boolean = True
		' A null context counts as runtime; only an explicit Designtime usage mode turns the
		' runtime path off.
		If (Not (context) Is Nothing) AndAlso (context.UsageMode = LicenseUsageMode.Designtime) Then
			isRunTime = False
		End If

		Dim license As License

		If ReadCheckValue() <> ExpectedCheckValue Then
			If isRunTime Then
				' The worker receives the four arguments as one object array and writes the
				' overload's result to e.Result, which this method never reads.
				Dim oSync As New BackgroundWorker
				AddHandler oSync.DoWork, AddressOf OnLicenseWorkDoWork
				AddHandler oSync.RunWorkerCompleted, AddressOf OnLicenseWorkCompleted
				oSync.RunWorkerAsync(New Object() {context, type, instance, allowExceptions})
				' Returns before the worker finishes, so the caller always gets an empty-key
				' license on this path.
				Return New RuntimeLicense(Me, "")
			End If
		End If

		' Design-time requests, and runtime requests whose check value matches, resolve inline
		' with every extra flag False, empty strings and Nothing.
		license = GetLicense(context, type, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)

		_isLicensing = False
		' Gate checks run only after _isLicensing is cleared, so a GetLicense call made from
		' inside them is not short-circuited.
		App.Licensing.LicenseGate.RunLicenseChecks()
		Return license
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Shared Sub EnsureInitialized()
		If Not _isInitialized Then
			' The flag is set before SyncRoot is taken, so a concurrent second caller returns at
			' once without waiting for the first call to finish.
			_isInitialized = True

			SyncLock SyncRoot
				' Uses a throwaway provider instance with a null context, which
				' GetLicenseDirectory and the override both treat as runtime, and passes True as
				' the instance.
				Call New ProtectedLicenseProvider().GetLicense(Nothing, GetType(ProtectedLicenseProvider), True, True, False, False, False, "", "", Nothing, False, False, False)
				App.Licensing.LicenseGate.RunLicenseChecks()
			End SyncLock
		End If
	End Sub

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Shared Function BuildRuntimeLicenseMessage(ByVal dllFile As String) As String
		' The directory comes from the current LicenseManager context, and the assembly name is
		' joined to dllFile with resource string 136.
		Dim obvDir = GetLicenseDirectory(System.ComponentModel.LicenseManager.CurrentContext)
		Return String.Format(Global.d.ControlResources.GetString(132), obvDir, GetType(ProtectedLicenseProvider).Assembly.GetName().Name & Global.d.ControlResources.GetString(136) & dllFile)
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Shared Function BuildLicenseWarningMessage(ByVal dllFile As String) As String
		Dim obvDir = GetLicenseDirectory(System.ComponentModel.LicenseManager.CurrentContext)
		' Same layout as BuildRuntimeLicenseMessage, but with format string 140 instead of 132.
		Return String.Format(Global.d.ControlResources.GetString(140), obvDir, GetType(ProtectedLicenseProvider).Assembly.GetName().Name & Global.d.ControlResources.GetString(136) & dllFile)
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Shared Function BuildTempLicenseMessage(ByVal dllFile As String) As String
		' Uses format string 132 like the runtime message, but fills in the user's temp directory
		' instead of the license directory.
		Return String.Format(Global.d.ControlResources.GetString(132), Path.GetTempPath(), GetType(ProtectedLicenseProvider).Assembly.GetName().Name & Global.d.ControlResources.GetString(136) & dllFile)
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Shared Function ComputeHexHash(ByVal str As String) As String
		' Both Nothing and "" map to String.Empty, so they cannot be told apart in the result.
		If (str Is Nothing) OrElse (str.Length = 0) Then
			Return String.Empty
		End If

		' Encoding.Default is the machine's ANSI code page, so non-ASCII input can hash
		' differently on machines with different code pages.
		Dim raw = System.Text.Encoding.Default.GetBytes(str)
		Dim hash = Global.d.ControlResources.ComputeHash(raw)
		' BitConverter.ToString writes bytes {&HAB, &H01} as "AB-01"; every occurrence of resource
		' string 144 is then removed from that text.
		Return BitConverter.ToString(hash).Replace(Global.d.ControlResources.GetString(144), "")
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Shared Function GetLicenseDirectory(ByVal ctx As LicenseContext) As String

		Dim rootDir As String = Nothing

		If Not (ctx Is Nothing) Then
			' in runtime, try to get directory of licensed EXE
			Dim svc = CType(ctx.GetService(GetType(ITypeResolutionService)), ITypeResolutionService)
			If Not (svc Is Nothing) Then
				Dim name = GetType(ProtectedLicenseProvider).Assembly.GetName()
				rootDir = Path.GetDirectoryName(svc.GetPathOfAssembly(name))	' directory of licensed EXE
			End If
		End If	' else designtime

		If Not (rootDir Is Nothing) Then
			Return rootDir
		End If

		rootDir = GetType(ProtectedLicenseProvider).Assembly.CodeBase()
		' Replace removes every occurrence of resource string 148, not only the leading one;
		' CodeBase values without that prefix fall back to the module's full path.
		If rootDir.StartsWith(Global.d.ControlResources.GetString(148)) Then
			rootDir = rootDir.Replace(Global.d.ControlResources.GetString(148), "")
		Else
			rootDir = GetType(ProtectedLicenseProvider).Module.FullyQualifiedName
		End If

		Return Path.GetDirectoryName(rootDir)
	End Function

	<MethodImpl(MethodImplOptions.NoInlining)> _
	Friend Sub InitializeRandomState(ByVal num As Integer)
		' The Integer widens to Long before masking, so a negative seed keeps its bit pattern: -1
		' becomes 4294967295.
		_randomStateA = CUInt(num And &HFFFFFFFFL)
		' The other three state words always start from fixed constants, so the same num always
		' gives the same starting state.
		_randomStateB = InitialStateA
		_randomStateC = InitialStateC
		_randomStateD = InitialStateD
	End Sub
End Class
End Namespace
