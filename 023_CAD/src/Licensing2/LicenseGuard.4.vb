' Derives a machine code from hardware identifiers and a license key from a fixed seed, running
' both through one deterministic symmetric encryption and reducing each to a grouped hex string.
' It also provides file and named-stream helpers and a signature check built on LicenseState.
' Hardware values come from WMI queries and .NET network interface enumeration. Each getter caches
' its result in a shared field and sets a Loaded flag, so later calls return the cached value
' instead of querying again. ComputeMachineCode prefers CachedMachineId and otherwise falls back
' through BIOS, MAC and disk lookups.
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Text

Namespace Licensing2
Partial Friend Class LicenseGuard
    Inherits LicenseProvider

    ''' <summary>
    ''' Prepended to the seed in ComputeLicenseKey(True) and to the hardware string in
    ''' ComputeMachineCode, so changing it changes both outputs. It must not be Nothing when either
    ''' runs, since its Length is read directly.
    ''' </summary>
    Friend Shared KeyPrefix As String

#Region " Licensing "

    ''' <summary>
    ''' Set once GetDiskSerial has tried its query, whether or not a serial was found, so later
    ''' calls reuse CachedDiskSerial.
    ''' </summary>
    Private Shared DiskSerialLoaded As Boolean

    ''' <summary>
    ''' Set before the BIOS query starts, so a failed query is not retried on later calls.
    ''' </summary>
    Private Shared BiosInfoLoaded As Boolean

    ''' <summary>
    ''' Holds the adapter-derived identifier from GetBoardUuid, which is also the fallback value for
    ''' CachedMacAddress.
    ''' </summary>
    Private Shared CachedBoardUuid As String
    Private Shared BoardUuidLoaded As Boolean

    ''' <summary>
    ''' The separator-grouped address of the chosen Ethernet adapter, or GetBoardUuid's result when
    ''' no adapter qualifies.
    ''' </summary>
    Private Shared CachedMacAddress As String
    Private Shared MacAddressLoaded As Boolean

    ''' <summary>
    ''' Four properties of the first sn(728) instance concatenated, or "" if the query throws.
    ''' </summary>
    Private Shared CachedSystemInfo As String
    Private Shared SystemInfoLoaded As Boolean

    Private Shared CachedMotherboardSerial As String
    Private Shared MotherboardSerialLoaded As Boolean

    ''' <summary>
    ''' Encrypts the UTF-16 bytes of plainText in CBC mode with a constant 32-byte key and 16-byte
    ''' IV, and returns the ciphertext as Base64. Because the key and IV never change, equal inputs
    ''' always give equal outputs, which is what makes ComputeLicenseKey and ComputeMachineCode
    ''' repeatable.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function EncryptToBase64(ByVal plainText As String) As String
        Dim keyBytes() As Byte
        Dim ivBytes() As Byte
        Dim iv() As Byte
        Dim algorithm As SymmetricAlgorithm
        Dim encryptor As ICryptoTransform
        Dim memstr As MemoryStream
        Dim cnstr As CryptoStream
        Dim plainBytes() As Byte
        Dim retval() As Byte

        ' key material placeholders
        keyBytes = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_32_BYTES_LONG___")
        ivBytes = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")

        iv = ivBytes
        ' Only Mode is overridden here. Padding and the accepted key and block sizes come from the
        ' object sj returns, and the key and IV lengths must be valid for it or CreateEncryptor
        ' throws.
        algorithm = Features.StringLookup.sj()
        algorithm.Mode = CipherMode.CBC
        encryptor = algorithm.CreateEncryptor(keyBytes, iv)
        memstr = New MemoryStream()
        cnstr = New CryptoStream(memstr, encryptor, CryptoStreamMode.Write)
        plainBytes = Encoding.Unicode.GetBytes(plainText)
        cnstr.Write(plainBytes, 0, plainBytes.Length)
        ' FlushFinalBlock writes the last, padded block into memstr. Reading memstr before this
        ' call would lose that block.
        cnstr.FlushFinalBlock()

        retval = memstr.ToArray()

        memstr.Close()
        cnstr.Close()
        Return Convert.ToBase64String(retval)
    End Function

    ''' <summary>
    ''' Builds the license key from the sn(656) seed. When storeResult is True, it first refreshes
    ''' ComputedMachineKey through ComputeMachineCode, prepends KeyPrefix to the seed and caches the
    ''' result in CachedLicenseKey. When storeResult is False, the bare seed is used and nothing is
    ''' stored. The seed shown here does not include the machine code itself.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ComputeLicenseKey(ByVal storeResult As Boolean) As String
        Dim seed As String, hashed As String
        Dim bytes() As Byte
        Dim i As Integer

        If storeResult Then
            ComputeMachineCode()
        End If

        seed = Features.StringLookup.sn(656)
        If (storeResult) AndAlso (KeyPrefix.Length > 0) Then
            seed = KeyPrefix + seed
        End If

        hashed = EncryptToBase64(seed)

        ' convert to hex string
        bytes = Encoding.Unicode.GetBytes(hashed)
        hashed = ""
        ' Exactly 16 bytes are formatted with the sn(640) format string. The Base64 text must be
        ' at least 8 characters long, or bytes(i) throws IndexOutOfRangeException.
        For i = 0 To 15
            hashed = hashed + bytes(i).ToString(Features.StringLookup.sn(640))
        Next

        hashed = Features.StringLookup.sn(660) + hashed + Features.StringLookup.sn(664)
        ' Each Insert counts positions in the string as already lengthened by earlier inserts.
        ' With a one-character separator, this leaves four-character groups between the separators
        ' at 9, 14, 19 and 24. The string must be long enough at each step, or Insert throws
        ' ArgumentOutOfRangeException.
        hashed = hashed.Insert(9, Features.StringLookup.sn(528))
        hashed = hashed.Insert(14, Features.StringLookup.sn(528))
        hashed = hashed.Insert(19, Features.StringLookup.sn(528))
        hashed = hashed.Insert(24, Features.StringLookup.sn(528))

        ' Only the stored variant is cached, so a False call cannot overwrite CachedLicenseKey.
        If storeResult Then
            CachedLicenseKey = hashed
        End If
        Return hashed
    End Function

    ''' <summary>
    ''' Builds the machine code into ComputedMachineKey and returns it. The raw value comes from
    ''' CachedMachineId or from hardware lookups tried in order: BIOS info, then GetFirstMacAddress,
    ''' then disk serial, with each later one used only if the earlier one threw, and "" as the last
    ''' resort. The raw value then gets the sn(668) suffix and the optional KeyPrefix, and goes
    ''' through the same encrypt, hex and separator steps as ComputeLicenseKey.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ComputeMachineCode() As String
        ComputedMachineKey = ""
        ' A CachedMachineId that is Nothing or shorter than 29 characters is treated as absent and
        ' triggers the hardware lookups.
        If CachedMachineId IsNot Nothing AndAlso CachedMachineId.Length >= 29 Then
            ComputedMachineKey = CachedMachineId
        Else
            Try
                ComputedMachineKey = GetBiosInfo()
            Catch
                Try
                    ComputedMachineKey = GetFirstMacAddress()
                Catch
                    Try
                        ComputedMachineKey = GetDiskSerial()
                    Catch
                        ComputedMachineKey = ""
                    End Try
                End Try
            End Try
        End If
        ComputedMachineKey += Features.StringLookup.sn(668)
        ' KeyPrefix goes on after the suffix, so the encrypted text reads prefix, hardware value,
        ' suffix.
        If KeyPrefix.Length > 0 Then
            ComputedMachineKey = KeyPrefix + ComputedMachineKey
        End If
        ComputedMachineKey = EncryptToBase64(ComputedMachineKey)
        ' convert to hex string
        Dim bytes() As Byte = Encoding.Unicode.GetBytes(ComputedMachineKey)
        ComputedMachineKey = ""
        For i As Integer = 0 To 15
            ComputedMachineKey = ComputedMachineKey + bytes(i).ToString(Features.StringLookup.sn(640))
        Next
        ComputedMachineKey = Features.StringLookup.sn(660) & ComputedMachineKey & Features.StringLookup.sn(664)
        ComputedMachineKey = ComputedMachineKey.Insert(9, Features.StringLookup.sn(528))
        ComputedMachineKey = ComputedMachineKey.Insert(14, Features.StringLookup.sn(528))
        ComputedMachineKey = ComputedMachineKey.Insert(19, Features.StringLookup.sn(528))
        ComputedMachineKey = ComputedMachineKey.Insert(24, Features.StringLookup.sn(528))
        Return ComputedMachineKey
    End Function

    ''' <summary>
    ''' Wraps WriteNamedStream so any exception becomes 0. Otherwise it passes on the byte count, or
    ''' 33 when WriteFile fails.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function WriteAsciiFileSafe(ByVal fileName As String, ByVal streamName As String, ByVal content As String) As UInt32
        Try
            Dim ret As UInt32 = WriteNamedStream(content, fileName, streamName)
            Return ret
        Catch
            Return 0UI
        End Try
    End Function

    ''' <summary>
    ''' Returns the stream's ASCII text, or "" when ReadNamedStream throws, including when the
    ''' stream cannot be opened.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadAsciiFileSafe(ByVal fileName As String, ByVal streamName As String) As String
        Try
            Return ReadNamedStream(fileName, streamName)
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds a LicenseState of the given key size and loads it from the XML, as the verifier
    ''' VerifySignature expects. Exceptions from FromXmlString reach the caller.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CreateVerifier(ByVal xml As String, ByVal keySize As Integer) As LicenseState
        Dim verifier As New LicenseState(keySize)
        verifier.FromXmlString(xml)
        Return verifier
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function VerifySignature(ByVal verifier As LicenseState, ByVal data() As Byte, ByVal signature() As Byte) As Boolean
        Return verifier.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature)
    End Function

    ''' <summary>
    ''' Reads a whole file into a buffer sized from its length, looping because FileStream.Read may
    ''' return fewer bytes than requested. A file over Integer.MaxValue bytes makes CInt throw
    ''' OverflowException, and an empty file gives a zero-length array.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadFileBytes(ByVal fileName As String) As Byte()
        Dim buffer As Byte()

        Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim offset As Integer = 0
            Dim length As Long = stream.Length
            Dim remaining As Integer = CInt(length)
            buffer = New Byte(remaining - 1) {}

            While remaining > 0
                Dim count As Integer = stream.Read(buffer, offset, remaining)
                offset += count
                remaining -= count
            End While
        End Using

        Return buffer
    End Function

    ''' <summary>
    ''' FileMode.Create replaces any existing contents, and FileShare.Read lets readers open the
    ''' file while it is being written.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Shared Sub WriteFileBytes(ByVal fileName As String, ByVal data() As Byte)
        Using stream As New FileStream(fileName, FileMode.Create, FileAccess.Write, FileShare.Read)
            stream.Write(data, 0, data.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Opens fileName joined to streamName by the sn(672) separator, using the Win32 values
    ''' GENERIC_READ, FILE_SHARE_READ and OPEN_EXISTING. It then reads the full size reported by
    ''' GetFileSize and decodes the bytes as ASCII.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function ReadNamedStream(ByVal fileName As String, ByVal streamName As String) As String
        Dim handle As UInt32
        handle = CreateFile(fileName & Features.StringLookup.sn(672) & streamName, &H80000000UI, 1UI, IntPtr.Zero, 3UI, 0UI, IntPtr.Zero)
        ' UInteger.MaxValue is the unsigned form of INVALID_HANDLE_VALUE. On that value the method
        ' skips to the Throw, which carries the file name as its message.
        If handle <> UInteger.MaxValue Then
            ' Passing IntPtr.Zero for the high word means only the low 32 bits of the size are
            ' read.
            Dim size As UInt32 = GetFileSize(handle, IntPtr.Zero)
            Dim buffer() As Byte = New Byte(CLng(size) - 1) {}
            Dim bytesRead As UInt32 = 0
            ReadFile(handle, buffer, size, bytesRead, IntPtr.Zero)
            CloseHandle(handle)
            Return Encoding.ASCII.GetString(buffer, 0, buffer.Length)
        End If
        Throw New System.Exception(fileName)
    End Function

#End Region

    ''' <summary>
    ''' Opens the same joined path with GENERIC_WRITE, FILE_SHARE_WRITE and CREATE_ALWAYS, so
    ''' earlier content is replaced. It writes the ASCII bytes of content, with non-ASCII characters
    ''' becoming '?'. It returns the number of bytes written, or 33 when WriteFile reports failure.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function WriteNamedStream(ByVal content As String, ByVal fileName As String, ByVal streamName As String) As UInt32
        Dim bytesWritten As UInt32 = 0
        Dim data() As Byte = Encoding.ASCII.GetBytes(content)
        Dim handle As UInt32 = CreateFile(fileName & Features.StringLookup.sn(672) & streamName, &H40000000UI, 2UI, IntPtr.Zero, 2UI, 0UI, IntPtr.Zero)
        Dim success As Boolean = WriteFile(handle, data, CUInt(data.Length), bytesWritten, IntPtr.Zero)
        CloseHandle(handle)
        If Not success Then
            Return 33UI
        End If
        Return bytesWritten
    End Function

#Region " Hardware-Get "

    ''' <summary>
    ''' Takes the sn(680) property of the first sn(676) instance with a non-empty value. Instances
    ''' whose property is missing or null are skipped by the inner Catch, and a failing query leaves
    ''' CachedDiskSerial unchanged.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetDiskSerial() As String
        Dim hdd As String
        If Not DiskSerialLoaded Then
            Try
                hdd = String.Empty
                Dim diskClass As ManagementClass = New ManagementClass(Features.StringLookup.sn(676))
                Dim disks As ManagementObjectCollection = diskClass.GetInstances()
                For Each disk As ManagementObject In disks
                    If hdd = String.Empty Then
                        Try
                            hdd = disk.Properties(Features.StringLookup.sn(680)).Value.ToString()
                            If hdd.Length = 0 Then
                                hdd = String.Empty
                            Else
                                Exit For
                            End If
                        Catch
                        End Try
                    End If
                Next
                CachedDiskSerial = hdd
            Catch
            End Try
            DiskSerialLoaded = True
        End If
        If String.Equals(CachedDiskSerial, String.Empty) Then CachedDiskSerial = ""
        Return CachedDiskSerial
    End Function

    ''' <summary>
    ''' Concatenates three sn(684) properties, each taken from the first instance where that
    ''' property is non-null. A missing property contributes "", and a query that throws leaves
    ''' CachedBiosInfo as it was.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetBiosInfo() As String
        Dim objs As ManagementObjectCollection
        If Not BiosInfoLoaded Then
            BiosInfoLoaded = True
            Try
                objs = QueryWmiClass(Features.StringLookup.sn(684))
                CachedBiosInfo = GetPropertyValue(objs, Features.StringLookup.sn(688)) + GetPropertyValue(objs, Features.StringLookup.sn(692)) + GetPropertyValue(objs, Features.StringLookup.sn(696))
            Catch
            End Try
            If String.Equals(CachedBiosInfo, String.Empty) Then CachedBiosInfo = ""
        End If
        Return CachedBiosInfo
    End Function

    ''' <summary>
    ''' Prefers GetAdapterAddressHex. Only when that returns "" does it scan sn(700) instances for
    ''' the first whose boolean sn(704) is true and whose sn(708) text is non-empty, then uppercases
    ''' that text and strips sn(672). An exception leaves CachedBoardUuid unchanged but still marks
    ''' it loaded.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetBoardUuid() As String
        If Not BoardUuidLoaded Then
            Try
                Dim str As String = GetAdapterAddressHex()
                If str.Length = 0 Then
                    str = String.Empty
                    Dim adapterClass As ManagementClass = New ManagementClass(Features.StringLookup.sn(700))
                    Dim adapters As ManagementObjectCollection = adapterClass.GetInstances()
                    For Each adapter As ManagementObject In adapters
                        ' This is checked at the top of each pass, so the scan stops on the pass
                        ' after a match.
                        If str <> String.Empty Then
                            Exit For
                        End If
                        Try
                            If adapter(Features.StringLookup.sn(704)) IsNot Nothing AndAlso CBool(adapter(Features.StringLookup.sn(704))) Then
                                If adapter(Features.StringLookup.sn(708)) IsNot Nothing AndAlso adapter(Features.StringLookup.sn(708)).ToString.Length > 0 Then
                                    str = adapter(Features.StringLookup.sn(708)).ToString.ToUpper()
                                    str = str.Replace(Features.StringLookup.sn(672), "")
                                End If
                            End If
                        Catch
                        End Try
                    Next
                End If
                CachedBoardUuid = str
            Catch
            End Try
            BoardUuidLoaded = True
        End If
        If String.Equals(CachedBoardUuid, String.Empty) Then CachedBoardUuid = ""
        Return CachedBoardUuid
    End Function

    ''' <summary>
    ''' Picks a physical address that appears in two sources: the WMI list from sn(712), filtered by
    ''' sn(716) containing sn(720), and the .NET Ethernet interfaces that support IPv4. Among the
    ''' matches, the lowest IPv4 interface index wins, so enumeration order does not change the
    ''' choice.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetMacAddress() As String
        If Not MacAddressLoaded Then
            Try
                Dim macList As List(Of String) = New List(Of String)
                Dim ms As ManagementObjectSearcher = New ManagementObjectSearcher(Features.StringLookup.sn(712))
                Dim mac As String
                For Each adapter As ManagementObject In ms.Get
                    ' A null sn(716) value makes ToString throw, which ends the whole scan in the
                    ' outer Catch and falls back to GetBoardUuid.
                    If adapter(Features.StringLookup.sn(716)).ToString.Contains(Features.StringLookup.sn(720)) Then
                        mac = adapter(Features.StringLookup.sn(724)).ToString.Replace(Features.StringLookup.sn(672), "")
                        macList.Add(mac)
                    End If
                Next
                Dim macAddr As String = ""
                Dim lowestIndex As Integer = Integer.MaxValue
                ' PhysicalAddress.ToString gives hex with no separators, which is why the WMI
                ' values had sn(672) removed before Contains compares them.
                For Each nic As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                    If (nic.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Ethernet) OrElse (nic.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.FastEthernetFx) OrElse (nic.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.FastEthernetT) Then
                        If nic.Supports(System.Net.NetworkInformation.NetworkInterfaceComponent.IPv4) Then
                            Dim physical As String = nic.GetPhysicalAddress().ToString()
                            If macList.Contains(physical) Then
                                Dim ipv4Props As System.Net.NetworkInformation.IPv4InterfaceProperties = nic.GetIPProperties.GetIPv4Properties
                                If (ipv4Props IsNot Nothing) AndAlso (ipv4Props.Index < lowestIndex) Then
                                    lowestIndex = ipv4Props.Index
                                    macAddr = physical
                                End If
                            End If
                        End If
                    End If
                Next
                Dim formatted As String = ""
                Dim v As Integer
                If macAddr.Length > 0 Then
                    ' Splits the hex into pairs joined by sn(528). For example, "001A2B3C4D5E"
                    ' gives 00,1A,2B,3C,4D,5E with five separators. An odd trailing character is
                    ' dropped by the integer division.
                    For v = 0 To macAddr.Length \ 2 - 1
                        If v > 0 Then formatted += Features.StringLookup.sn(528)
                        formatted += macAddr.Substring(v * 2, 2)
                    Next
                    CachedMacAddress = formatted
                Else
                    CachedMacAddress = GetBoardUuid()
                End If
            Catch
                CachedMacAddress = GetBoardUuid()
            End Try
            MacAddressLoaded = True
            If String.Equals(CachedMacAddress, String.Empty) Then CachedMacAddress = ""
        End If
        Return CachedMacAddress
    End Function

#End Region

    ''' <summary>
    ''' Returns propertyName from the first className instance whose value is non-null. It returns
    ''' "" when the class, the property or every value is missing, and it catches all errors itself.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function QueryWmiProperty(ByVal className As String, ByVal propertyName As String) As String
        Dim objs As ManagementObjectCollection
        Dim mc As ManagementClass
        Dim str As String = ""
        Try
            mc = New ManagementClass(className)
            objs = mc.GetInstances()
            For Each obj As ManagementObject In objs
                If str = "" Then
                    Try
                        str = obj(propertyName).ToString()
                        Exit For
                    Catch
                        str = ""
                    End Try
                End If
            Next
        Catch
            str = ""
        End Try
        Return str
    End Function

    ''' <summary>
    ''' Applies the same first-non-null rule over a collection already fetched, so GetBiosInfo and
    ''' GetSystemInfo can read several properties from one query.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetPropertyValue(ByVal objs As ManagementObjectCollection, ByVal propertyName As String) As String
        Dim str As String = ""
        Try
            For Each obj As ManagementObject In objs
                If str = "" Then
                    Try
                        str = obj(propertyName).ToString()
                        Exit For
                    Catch
                        str = ""
                    End Try
                End If
            Next
        Catch
            str = ""
        End Try
        Return str
    End Function

    ''' <summary>
    ''' There is no Catch here, so WMI errors reach the caller. GetBiosInfo and GetSystemInfo wrap
    ''' this call in Try blocks.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function QueryWmiClass(ByVal className As String) As ManagementObjectCollection
        Dim mc As ManagementClass
        Dim objs As ManagementObjectCollection
        mc = New ManagementClass(className)
        objs = mc.GetInstances()
        Return objs
    End Function

    ''' <summary>
    ''' The flag is set before querying, so a failing query yields "" once and is not retried.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetSystemInfo() As String
        If Not SystemInfoLoaded Then
            Try
                SystemInfoLoaded = True
                Dim objs As ManagementObjectCollection = QueryWmiClass(Features.StringLookup.sn(728))
                CachedSystemInfo = GetPropertyValue(objs, Features.StringLookup.sn(692)) + GetPropertyValue(objs, Features.StringLookup.sn(732)) + GetPropertyValue(objs, Features.StringLookup.sn(736)) + GetPropertyValue(objs, Features.StringLookup.sn(740))
            Catch
                CachedSystemInfo = ""
            End Try
        End If
        Return CachedSystemInfo
    End Function

    ''' <summary>
    ''' Reads sn(696) of the first sn(744) instance through QueryWmiProperty and caches it, giving
    ''' "" on any failure.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetMotherboardSerial() As String
        If Not MotherboardSerialLoaded Then
            Try
                MotherboardSerialLoaded = True
                CachedMotherboardSerial = QueryWmiProperty(Features.StringLookup.sn(744), Features.StringLookup.sn(696))
            Catch
                CachedMotherboardSerial = ""
            End Try
        End If
        Return CachedMotherboardSerial
    End Function

End Class

End Namespace
