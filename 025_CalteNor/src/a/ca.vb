' Supplies component licenses through the .NET LicenseProvider model, and holds the shared state,
' Windows API imports and path helpers that the check uses. GetLicense runs the check
' synchronously for a design-time context. Otherwise it hands the check to a BackgroundWorker and
' returns a placeholder license at once. mkLdf8923rwE89zRgl4s runs the same check once from a
' static entry point, under the dbz lock that also guards the background check and its completion.
' The dcd flag makes calls that arrive during a check get the placeholder, and the path helpers
' build file names from a folder, the assembly name and a suffix.
Imports CalteNor
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Global.a
    <DesignTimeVisible(False)>
    Partial Friend Class ca
        Inherits LicenseProvider

        ''' <summary>
        ''' LicenseStamp always returns 0, which never equals this value, so the test in GetLicense
        ''' always takes the background branch unless the context is design time.
        ''' </summary>
        Private Const dbl As Integer = 1718264361
        Private Const dbm As Double = 4.656612873077393E-10
        Private Const dbn As Double = 2.3283064365386963E-10
        Private Const dbo As UInteger = 842502087UI
        Private Const dbp As UInteger = 3579807591UI
        Private Const dbq As UInteger = 273326509UI
        Private Const dbr As UInteger = 1073741824UI
        Private Const dbs As UInteger = 2147483648UI
        Private Const dbt As UInteger = 1UI
        Private Const dbu As UInteger = 2UI
        Private Const dbv As UInteger = 1UI
        Private Const dbw As UInteger = 2UI
        Private Const dbx As UInteger = 3UI
        Private Const dby As UInteger = 4UI

        ''' <summary>
        ''' Held around the background check, its completion call and the static one-time check, so
        ''' these never overlap; the synchronous path in GetLicense does not take it.
        ''' </summary>
        Friend Shared dbz As New Object()
        Friend Shared dca As New Object()

        Private Shared dcb As New SortedList()
        Private Shared dcc As New SortedList()

        ''' <summary>
        ''' Set while GetLicense is checking, and any call that sees it set gets a placeholder
        ''' license at once. Only the synchronous path clears it, so after a background check has
        ''' started it stays set in this code.
        ''' </summary>
        Private Shared dcd As Boolean = False
        ''' <summary>
        ''' Once-only guard for mkLdf8923rwE89zRgl4s, set before the check runs so later calls skip
        ''' it.
        ''' </summary>
        Private Shared dce As Boolean = False
        Friend Shared dcf As Byte() = New Byte(-1) {}
        ' Validation fields
        Private dcg As UInteger
        ''' <summary>
        ''' dei loads dch, dci and dcj from the constants dbo, dbp and dbq, and dcg from the
        ''' caller's token.
        ''' </summary>
        Private dch As UInteger
        Private dci As UInteger
        Private dcj As UInteger
        Private dck As UInteger
        ' End of validation fields
        ' Key bytes: placeholder
        Friend Shared dcm As Byte() = New Byte(31) {}
        ' Key bytes: placeholder
        Friend Shared dcn As Byte() = New Byte(15) {}
        Friend Shared dco As String = ""
        Friend Shared dcp As String = ""

        Private Shared dcq As Global.System.Timers.Timer
        Private Shared dcr As Global.System.DateTime
        Private Shared dcs As Byte() = New Byte(-1) {}
        Private Shared dct As Boolean = False

        Private Shared dcu As String = String.Empty
        Private Shared dcv As String = String.Empty
        Private Shared dcw As String = String.Empty
        Private Shared dcx As String = String.Empty
        Private Shared dcy As Boolean = False
        Private Shared dcz As Boolean = False
        Private Shared dda As New Object()
        Private Shared ddb As Boolean = False
        Friend Shared ddc As Boolean = False
        Friend Shared ddd As Integer = -1
        Friend Shared dde As cd = Nothing
        Private Shared ddf As String = Nothing
        Friend Shared ddg As String = ""
        Friend Shared ddh As String = ""
        Private Shared ddi As String = ""
        Private Shared ddj As Boolean = False
        Private Shared ddk As String = ""
        Private Shared ddl As Boolean = False
        Private Shared ddm As String = ""
        Private Shared ddn As Boolean = False
        Private Shared ddo As String = ""
        Private Shared ddp As Boolean = False
        Private Shared ddq As String = ""
        Private Shared ddr As Boolean = False
        Private Shared dds As String = ""
        Private Shared ddt As Boolean = False
        Private Shared ddu As String = ""
        Private Shared ddv As Boolean = False
        Private Shared ddw As String = ""
        Private Shared ddx As Boolean = False
        Private Shared ddy As String = ""
        Private Shared ddz As Boolean = False

        <DllImport("user32.dll", EntryPoint:="EnableWindow")>
        Friend Shared Function dfo(ByVal hWnd As IntPtr, ByVal bEnable As Boolean) As Boolean
        End Function

        ''' <summary>
        ''' Copies the module path into the caller's StringBuilder, whose capacity should be passed
        ''' as nSize, and returns the number of characters written.
        ''' </summary>
        <DllImport("kernel32.dll", EntryPoint:="GetModuleFileName", SetLastError:=True)>
        Public Shared Function dfq(<[In]()> ByVal hModule As IntPtr, <Out()> ByVal lpFilename As StringBuilder, <[In](), MarshalAs(UnmanagedType.U4)> ByVal nSize As Integer) As UInteger
        End Function

        Friend Declare Auto Function dfr Lib "kernel32.dll" Alias "TerminateProcess" (ByVal hProcess As IntPtr, ByVal uExitCode As Integer) As Boolean

        Friend Declare Ansi Function dfs Lib "kernel32.dll" Alias "GetCurrentProcess" () As IntPtr

        <DllImport("kernel32", EntryPoint:="GetFileSize", SetLastError:=True)>
        Private Shared Function dgk(ByVal hFile As UInteger, ByVal lpFileSizeHigh As IntPtr) As UInteger
        End Function

        <DllImport("kernel32", EntryPoint:="ReadFile", SetLastError:=True)>
        Private Shared Function dgl(ByVal hFile As UInteger, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToRead As UInteger, ByRef lpNumberOfBytesRead As UInteger, ByVal lpOverlapped As IntPtr) As UInteger
        End Function

        ''' <summary>
        ''' Handles from dgm are typed UInteger, the same type that dgk, dgl, dgo and dgp take, so
        ''' they pass straight through; dgn makes the same CreateFile call but returns an IntPtr.
        ''' </summary>
        <DllImport("kernel32", EntryPoint:="CreateFile", SetLastError:=True)>
        Private Shared Function dgm(ByVal lpFileName As String, ByVal dwDesiredAccess As UInteger, ByVal dwShareMode As UInteger, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As UInteger, ByVal dwFlagsAndAttributes As UInteger, ByVal hTemplateFile As IntPtr) As UInteger
        End Function

        <DllImport("kernel32.dll", EntryPoint:="CreateFile")>
        Private Shared Function dgn(ByVal lpFileName As String, ByVal dwDesiredAccess As UInteger, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As IntPtr) As IntPtr
        End Function

        <DllImport("kernel32.dll", EntryPoint:="WriteFile", SetLastError:=True)>
        Private Shared Function dgo(ByVal hFile As UInteger, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToWrite As UInteger, ByRef lpNumberOfBytesWritten As UInteger, ByVal lpOverlapped As IntPtr) As Boolean
        End Function

        <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)>
        Private Shared Function dgp(ByVal hObject As UInteger) As Boolean
        End Function

        ''' <summary>
        ''' Fills the buffer with adapter records and writes the needed size through pOutBufLen;
        ''' with a buffer that is too small the call fails and reports the size to allocate.
        ''' </summary>
        <DllImport("iphlpapi.dll", EntryPoint:="GetAdaptersInfo", CharSet:=CharSet.Ansi)>
        Friend Shared Function dhe(ByVal pAdapterInfo As IntPtr, ByRef pOutBufLen As Long) As Integer
        End Function

        Private Shared Function LicenseStamp() As Integer
            Return 0
        End Function

        Private Sub CheckLicenseInBackground(ByVal sender As Object, ByVal e As DoWorkEventArgs)
            ' The argument array must keep the order built in GetLicense: context, type, instance,
            ' allowExceptions.
            Dim args As Object() = DirectCast(e.Argument, Object())
            Dim context As LicenseContext = TryCast(args(0), LicenseContext)
            Dim licenseType As Type = TryCast(args(1), Type)
            Dim instance As Object = args(2)
            Dim allowExceptions As Boolean = DirectCast(args(3), Boolean)
            SyncLock dbz
                ' The result goes into e.Result, but CheckLicenseCompleted does not read it, so
                ' callers only ever see the placeholder that GetLicense returned.
                e.Result = dfl(context, licenseType, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)
            End SyncLock
        End Sub

        Private Sub CheckLicenseCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
            SyncLock dbz
                ' The synchronous path makes the same follow-up call after its check; here it runs
                ' under the lock once the worker finishes.
                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA()
            End SyncLock
        End Sub

        Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal licenseType As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As License
            ' This flag is set before anything else, so even the early placeholder return sets it.
            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.BFFGAOFOAJOKCLKOBCOGBKOICHGNKALFGDKM = True
            If dcd Then
                Return New PMMJEBNPMLMDBHHHBHKCPDMJJKDNAIOJKJEO(Me, "")
            End If
            dcd = True
            Dim runInBackground As Boolean = True
            ' A design-time context forces the synchronous check, so the designer gets the actual
            ' result of dfl; a Nothing context counts as runtime.
            If context IsNot Nothing AndAlso context.UsageMode = LicenseUsageMode.Designtime Then
                runInBackground = False
            End If
            Dim worker As BackgroundWorker
            Dim result As License
            ' At runtime LicenseStamp gives 0, which differs from dbl, so a worker starts and a
            ' placeholder is returned while dcd stays set. At design time the branch is skipped
            ' and control falls through to the synchronous check below.
            If LicenseStamp() <> dbl Then
                If runInBackground Then
                    worker = New BackgroundWorker()
                    AddHandler worker.DoWork, AddressOf CheckLicenseInBackground
                    AddHandler worker.RunWorkerCompleted, AddressOf CheckLicenseCompleted
                    With worker
                        .RunWorkerAsync(New Object() {context, licenseType, instance, allowExceptions})
                    End With
                    Return New PMMJEBNPMLMDBHHHBHKCPDMJJKDNAIOJKJEO(Me, "")
                End If
            End If
            ' Runs without the dbz lock. dcd is cleared only after dfl returns, so an exception
            ' here leaves it set.
            result = dfl(context, licenseType, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)
            dcd = False
            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA()
            Return result
        End Function

        Friend Shared Sub mkLdf8923rwE89zRgl4s()
            If Not dce Then
                dce = True
                SyncLock dbz
                    ' A throwaway instance calls dfl with no context and True in the instance
                    ' slot, and the result is discarded.
                    Call New ca().dfl(Nothing, Type.GetTypeFromHandle(j.bx.e53w34m968awCm9P85taUZe(33554820)), True, True, False, False, False, "", "", Nothing, False, False, False)
                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.JFAHGDCLLGJFEOLLOCBBPHMLNNOBAEOBIGHA()
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' ded and dee differ only in their format string. Both get the folder for the current
        ''' LicenseManager context from deh, and pass the assembly name, a fixed separator and the
        ''' suffix as one joined argument.
        ''' </summary>
        Friend Shared Function ded(ByVal suffix As String) As String
            Dim folder As String = deh(LicenseManager.CurrentContext)
            Return String.Format(c.bs.czy(2244), folder, Type.GetTypeFromHandle(j.bx.e53w34m968awCm9P85taUZe(33554812)).Assembly.GetName().Name & c.bs.czy(2248) & suffix)
        End Function

        Friend Shared Function dee(ByVal suffix As String) As String
            Dim folder As String = deh(LicenseManager.CurrentContext)
            Return String.Format(c.bs.czy(2252), folder, Type.GetTypeFromHandle(j.bx.e53w34m968awCm9P85taUZe(33554812)).Assembly.GetName().Name & c.bs.czy(2248) & suffix)
        End Function

        ''' <summary>
        ''' Builds the same kind of name as ded but in the user's temp folder, so it does not depend
        ''' on any license context.
        ''' </summary>
        Friend Shared Function def(ByVal suffix As String) As String
            Return String.Format(c.bs.czy(2244), Path.GetTempPath(), Type.GetTypeFromHandle(j.bx.e53w34m968awCm9P85taUZe(33554812)).Assembly.GetName().Name & c.bs.czy(2248) & suffix)
        End Function

        Friend Shared Function deg(ByVal text As String) As String
            ' Null or empty text returns an empty string without hashing.
            If text Is Nothing OrElse text.Length = 0 Then
                Return String.Empty
            End If
            ' Encoding.Default is the system ANSI code page, so the same text can give different
            ' bytes, and a different result, on machines with other locales.
            Dim bytes As Byte() = Encoding.Default.GetBytes(text)
            Dim hash As Byte() = c.bs.czv(bytes)
            ' BitConverter.ToString yields hex pairs joined by hyphens, as in "0A-1B", and the
            ' Replace then removes every occurrence of the string from czy(1316).
            Return BitConverter.ToString(hash).Replace(c.bs.czy(1316), "")
        End Function

        Friend Shared Function deh(ByVal context As LicenseContext) As String
            Dim location As String = Nothing
            If context IsNot Nothing Then
                ' GetService returns Nothing when the context offers no resolver, which leaves
                ' location unset and falls through to the assembly's own path.
                Dim resolver As ITypeResolutionService = DirectCast(context.GetService(GetType(ITypeResolutionService)), ITypeResolutionService)
                If resolver IsNot Nothing Then
                    location = Path.GetDirectoryName(resolver.GetPathOfAssembly(Type.GetTypeFromHandle(j.bx.e53w34m968awCm9P85taUZe(33554812)).Assembly.GetName()))
                End If
            End If
            ' A path from the design-time resolver wins over the running assembly's location.
            If location IsNot Nothing Then
                Return location
            End If
            location = Type.GetTypeFromHandle(j.bx.e53w34m968awCm9P85taUZe(33554812)).Assembly.CodeBase
            ' CodeBase is a URI. When it starts with the prefix from czy(2256), that prefix is cut
            ' off to leave a file path; otherwise the module's FullyQualifiedName supplies the
            ' path.
            If location.StartsWith(c.bs.czy(2256)) Then
                location = location.Replace(c.bs.czy(2256), "")
            Else
                location = Type.GetTypeFromHandle(j.bx.e53w34m968awCm9P85taUZe(33554812)).Module.FullyQualifiedName
            End If
            Return Path.GetDirectoryName(location)
        End Function

        Friend Sub dei(ByVal token As Integer)
            ' VB checks this conversion for overflow by default, so a negative token throws
            ' OverflowException unless the project turns those checks off; dck is left unchanged.
            dcg = CType(token, UInteger)
            dch = dbo
            dci = dbp
            dcj = dbq
        End Sub

    End Class
End Namespace
