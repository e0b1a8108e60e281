' Derives machine-bound license strings and supplies file and WMI helpers for the license
' provider. BuildDerivedKey picks an identity source: a long enough ActivationKey, otherwise
' hardware IDs read through WMI. Both BuildDerivedKey and BuildLicenseKey then run the same
' pipeline: optional KeyPrefix, EncryptString, the first 16 UTF-16 bytes of the Base64 result
' formatted and wrapped, then separators inserted. Results are kept in the shared fields
' DerivedKey and LicenseKey, and BuildLicenseKey(True) refreshes DerivedKey first. Each
' hardware-ID getter queries only once, sets its flag even on failure and afterwards returns its
' cached field.
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Text

Namespace Licensing
Partial Friend Class ProtectedLicenseProvider
    Inherits LicenseProvider

    ' Methods
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function EncryptString(ByVal plainText As String) As String
        ' Key and IV buffers are sized 32 and 16 bytes; CreateEncryptor will throw if the
        ' algorithm returned by lc does not accept these sizes.
        Dim key As Byte() = New Byte(31) {}
        Dim iv As Byte() = New Byte(15) {}
        Dim algorithm As SymmetricAlgorithm = d.ResourceCrypto.lc()
        algorithm.Mode = CipherMode.CBC
        Dim encryptor As ICryptoTransform = algorithm.CreateEncryptor(key, iv)
        Dim memory As New MemoryStream()
        Dim crypto As New CryptoStream(memory, encryptor, CryptoStreamMode.Write)
        ' Text is encoded as UTF-16, so every character contributes two bytes to the plaintext
        ' before encryption.
        Dim data As Byte() = Encoding.Unicode.GetBytes(plainText)
        crypto.Write(data, 0, data.Length)
        ' FlushFinalBlock writes the padded last block into the memory stream; ToArray before this
        ' call would miss that block.
        crypto.FlushFinalBlock()
        Dim result As Byte() = memory.ToArray()
        memory.Close()
        crypto.Close()
        ' Base64 keeps the ciphertext printable so the callers below can re-encode it as a string.
        Return Convert.ToBase64String(result)
    End Function

    ''' <summary>
    ''' Passing True recomputes DerivedKey, applies KeyPrefix and stores the result in LicenseKey.
    ''' Passing False leaves all shared state untouched and skips the prefix, so the two modes can
    ''' return different keys for the same machine.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function BuildLicenseKey(ByVal updateCache As Boolean) As String
        If updateCache Then
            BuildDerivedKey()
        End If
        Dim key As String = d.ResourceCrypto.lg(272)
        If (updateCache AndAlso (KeyPrefix.Length > 0)) Then
            key = (KeyPrefix & key)
        End If
        key = EncryptString(key)
        ' Base64 characters are ASCII, so in UTF-16 every second byte is zero. The 16 bytes read
        ' below therefore come from the first 8 Base64 characters, alternating character code and
        ' zero.
        Dim bytes As Byte() = Encoding.Unicode.GetBytes(key)
        key = ""
        Dim i As Integer
        For i = 0 To 15
            ' Each byte is formatted with the format string from lg(256) and appended in order.
            key = (key & bytes(i).ToString(d.ResourceCrypto.lg(256)))
        Next i
        key = (d.ResourceCrypto.lg(276) & key & d.ResourceCrypto.lg(280))
        ' Insert positions count against the string as already lengthened by earlier inserts. With
        ' a one-character separator, the inserts land every five characters after the ninth,
        ' leaving four-character groups between them.
        key = key.Insert(9, d.ResourceCrypto.lg(144))
        key = key.Insert(14, d.ResourceCrypto.lg(144))
        key = key.Insert(19, d.ResourceCrypto.lg(144))
        key = key.Insert(24, d.ResourceCrypto.lg(144))
        If updateCache Then
            LicenseKey = key
        End If
        Return key
    End Function

    ''' <summary>
    ''' Always rebuilds DerivedKey from scratch; callers that read the shared field afterwards see
    ''' the new value.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function BuildDerivedKey() As String
        DerivedKey = ""
        ' An ActivationKey of at least 29 characters is used verbatim in place of any hardware
        ' identity.
        If (ActivationKey IsNot Nothing) AndAlso (ActivationKey.Length >= 29) Then
            DerivedKey = ActivationKey
        Else
            ' The next source is tried only when the previous call throws. GetCompositeHardwareId
            ' catches its own query errors, so an empty composite ID does not fall through to sl
            ' or GetSerialNumber.
            Try
                DerivedKey = GetCompositeHardwareId()
            Catch
                Try
                    DerivedKey = sl()
                Catch
                    Try
                        DerivedKey = GetSerialNumber()
                    Catch
                        DerivedKey = ""
                    End Try
                End Try
            End Try
        End If
        ' Unlike BuildLicenseKey, the prefix here depends only on KeyPrefix being non-empty, not
        ' on any flag.
        DerivedKey = (DerivedKey & d.ResourceCrypto.lg(284))
        If (KeyPrefix.Length > 0) Then
            DerivedKey = (KeyPrefix & DerivedKey)
        End If
        ' From here the steps mirror BuildLicenseKey, so both methods produce keys in the same
        ' shape.
        DerivedKey = EncryptString(DerivedKey)
        Dim bytes As Byte() = Encoding.Unicode.GetBytes(DerivedKey)
        DerivedKey = ""
        Dim i As Integer
        For i = 0 To 15
            DerivedKey = (DerivedKey & bytes(i).ToString(d.ResourceCrypto.lg(256)))
        Next i
        DerivedKey = (d.ResourceCrypto.lg(276) & DerivedKey & d.ResourceCrypto.lg(280))
        DerivedKey = DerivedKey.Insert(9, d.ResourceCrypto.lg(144))
        DerivedKey = DerivedKey.Insert(14, d.ResourceCrypto.lg(144))
        DerivedKey = DerivedKey.Insert(19, d.ResourceCrypto.lg(144))
        DerivedKey = DerivedKey.Insert(24, d.ResourceCrypto.lg(144))
        Return DerivedKey
    End Function

    ''' <summary>
    ''' Argument order differs from WriteFileContent (content comes last here). Any exception
    ''' becomes 0, while WriteFileContent itself signals a failed write with 33.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function SafeWriteFile(ByVal folder As String, ByVal fileName As String, ByVal content As String) As UInteger
        Try
            Dim written As UInteger = WriteFileContent(content, folder, fileName)
            Return written
        Catch
            Return 0UI
        End Try
    End Function

    ''' <summary>
    ''' Turns the exception thrown by ReadFileContent on an unopenable file into an empty string.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function SafeReadFile(ByVal folder As String, ByVal fileName As String) As String
        Try
            Return ReadFileContent(folder, fileName)
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' keySize goes to the constructor before the XML is loaded into the table.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function CreateKeyFromXml(ByVal xml As String, ByVal keySize As Integer) As LicenseKeyTable
        Dim key As New LicenseKeyTable(keySize)
        key.FromXmlString(xml)
        Return key
    End Function

    ''' <summary>
    ''' Forwards the signature and hash, in that order, to the key table and returns its answer
    ''' unchanged.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function VerifySignature(ByVal key As LicenseKeyTable, ByVal signature As Byte(), ByVal hash As Byte()) As Boolean
        Return key.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(signature, hash)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function ReadAllBytesFromFile(ByVal path As String) As Byte()
        Dim data As Byte()
        ' FileShare.Read lets other readers open the file while this read is in progress.
        Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim offset As Integer = 0
            Dim length As Long = fs.Length
            ' CInt throws OverflowException for files larger than Integer.MaxValue bytes. A
            ' zero-length file yields an empty array and skips the loop.
            Dim remaining As Integer = CInt(length)
            data = New Byte(remaining - 1) {}
            Do While (remaining > 0)
                ' Read may return fewer bytes than requested, so offset and remaining advance by
                ' the actual count until the whole file is read.
                Dim n As Integer = fs.Read(data, offset, remaining)
                offset = (offset + n)
                remaining = (remaining - n)
            Loop
        End Using
        Return data
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Shared Sub WriteAllBytesToFile(ByVal path As String, ByVal data As Byte())
        ' FileMode.Create replaces any existing file, so the file ends up holding exactly data.
        Using fs As New FileStream(path, FileMode.Create, FileAccess.Write, FileShare.Read)
            fs.Write(data, 0, data.Length)
        End Using
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Shared Function ReadFileContent(ByVal folder As String, ByVal fileName As String) As String
        ' The path is folder, the lg(288) string and fileName concatenated. A returned handle of
        ' UInteger.MaxValue is treated as failure.
        Dim handle As UInteger = CreateFile(((folder & d.ResourceCrypto.lg(288)) & fileName), 2147483648UI, 1UI, IntPtr.Zero, 3UI, 0UI, IntPtr.Zero)
        If (handle <> UInteger.MaxValue) Then
            Dim size As UInteger = GetFileSize(handle, IntPtr.Zero)
            ' The buffer is sized from GetFileSize, and the whole buffer is decoded as ASCII
            ' regardless of bytesRead.
            Dim buffer As Byte() = New Byte(CLng(size) - 1) {}
            Dim bytesRead As UInteger = 0UI
            ReadFile(handle, buffer, size, bytesRead, IntPtr.Zero)
            CloseHandle(handle)
            Return Encoding.ASCII.GetString(buffer, 0, buffer.Length)
        End If
        ' The exception message carries only the folder; SafeReadFile relies on this throw to
        ' return an empty string.
        Throw New Exception(folder)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Shared Function WriteFileContent(ByVal content As String, ByVal folder As String, ByVal fileName As String) As UInteger
        Dim written As UInteger = 0UI
        Dim data As Byte() = Encoding.ASCII.GetBytes(content)
        Dim handle As UInteger = CreateFile(((folder & d.ResourceCrypto.lg(288)) & fileName), &H40000000UI, 2UI, IntPtr.Zero, 2UI, 0UI, IntPtr.Zero)
        Dim succeeded As Boolean = WriteFile(handle, data, CUInt(data.Length), written, IntPtr.Zero)
        CloseHandle(handle)
        If Not succeeded Then
            ' A failed WriteFile returns 33 rather than a byte count. The handle is closed before
            ' this check either way.
            Return 33UI
        End If
        Return written
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Shared Function GetSerialNumber() As String
        ' _hasDeviceId is set even when the query throws, so WMI is queried at most once per
        ' process and later calls return the cached value.
        If Not _hasDeviceId Then
            Try
                Dim serial As String = String.Empty
                Dim managementClass As New ManagementClass(d.ResourceCrypto.lg(292))
                Dim instances As ManagementObjectCollection = managementClass.GetInstances()
                For Each instance As ManagementObject In instances
                    ' Instances are scanned until one yields a non-empty property value. A missing
                    ' value throws inside the inner Try and moves on to the next instance.
                    If (serial = String.Empty) Then
                        Try
                            serial = instance.Properties(d.ResourceCrypto.lg(296)).Value.ToString()
                            If (serial.Length = 0) Then
                                serial = String.Empty
                            Else
                                Exit For
                            End If
                        Catch
                        End Try
                    End If
                Next
                _cachedKeyB = serial
            Catch
            End Try
            _hasDeviceId = True
        End If
        If String.Equals(_cachedKeyB, String.Empty) Then
            _cachedKeyB = ""
        End If
        Return _cachedKeyB
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Shared Function GetCompositeHardwareId() As String
        ' The flag is set before querying, so a failed query is not retried; _activationCode then
        ' keeps whatever value it already had.
        If Not _compositeLoaded Then
            _compositeLoaded = True
            Try
                Dim instances As ManagementObjectCollection = si(d.ResourceCrypto.lg(300))
                ' The composite ID is three sh results for the same instance collection,
                ' concatenated in a fixed order; changing the order changes every derived key.
                _activationCode = ((sh(instances, d.ResourceCrypto.lg(304)) & sh(instances, d.ResourceCrypto.lg(308))) & sh(instances, d.ResourceCrypto.lg(312)))
            Catch
            End Try
            If String.Equals(_activationCode, String.Empty) Then
                _activationCode = ""
            End If
        End If
        Return _activationCode
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Shared Function GetAdapterMacAddress() As String
        If Not _hasServerUrl Then
            Try
                ' sp is tried first; WMI is consulted only when it returns an empty string.
                Dim mac As String = sp()
                If (mac.Length = 0) Then
                    mac = String.Empty
                    Dim managementClass As New ManagementClass(d.ResourceCrypto.lg(316))
                    Dim instances As ManagementObjectCollection = managementClass.GetInstances()
                    For Each instance As ManagementObject In instances
                        If (mac <> String.Empty) Then
                            Exit For
                        End If
                        Try
                            ' An instance qualifies only when the lg(320) property is present and
                            ' true and the lg(324) property is a non-empty string. The first match
                            ' stops the scan.
                            If ((instance(d.ResourceCrypto.lg(320)) IsNot Nothing) AndAlso CBool(instance(d.ResourceCrypto.lg(320))) AndAlso (instance(d.ResourceCrypto.lg(324)) IsNot Nothing) AndAlso (instance(d.ResourceCrypto.lg(324)).ToString().Length > 0)) Then
                                ' The address is upper-cased and the lg(288) characters are
                                ' removed, so the cached form does not depend on how WMI formatted
                                ' it.
                                mac = instance(d.ResourceCrypto.lg(324)).ToString().ToUpper()
                                mac = mac.Replace(d.ResourceCrypto.lg(288), "")
                            End If
                        Catch
                        End Try
                    Next
                End If
                _cachedMacAddress = mac
            Catch
            End Try
            _hasServerUrl = True
        End If
        If String.Equals(_cachedMacAddress, String.Empty) Then
            _cachedMacAddress = ""
        End If
        Return _cachedMacAddress
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Shared Function GetNetworkId() As String
        If Not _hasProxyUrl Then
            Try
                Dim adapterMacs As New List(Of String)
                Dim searcher As New ManagementObjectSearcher(d.ResourceCrypto.lg(328))
                Dim adapterMac As String
                ' Collects addresses of adapters whose lg(332) property contains lg(336), with
                ' lg(288) characters removed. A null property throws and sends the whole method to
                ' the fallback.
                For Each adapter As ManagementObject In searcher.Get()
                    If adapter(d.ResourceCrypto.lg(332)).ToString().Contains(d.ResourceCrypto.lg(336)) Then
                        adapterMac = adapter(d.ResourceCrypto.lg(340)).ToString().Replace(d.ResourceCrypto.lg(288), "")
                        adapterMacs.Add(adapterMac)
                    End If
                Next
                Dim physicalAddress As String
                Dim ipv4 As IPv4InterfaceProperties
                Dim bestMac As String = ""
                Dim bestIndex As Integer = Integer.MaxValue
                ' Among Ethernet-type interfaces with IPv4 whose address appears in the WMI list,
                ' the one with the lowest IPv4 interface index wins. With indexes 12 and 7, the
                ' adapter with 7 is kept.
                For Each networkInterface As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    If (networkInterface.NetworkInterfaceType = NetworkInterfaceType.Ethernet) OrElse (networkInterface.NetworkInterfaceType = NetworkInterfaceType.FastEthernetFx) OrElse (networkInterface.NetworkInterfaceType = NetworkInterfaceType.FastEthernetT) Then
                        If networkInterface.Supports(NetworkInterfaceComponent.IPv4) Then
                            physicalAddress = networkInterface.GetPhysicalAddress().ToString()
                            If adapterMacs.Contains(physicalAddress) Then
                                ipv4 = networkInterface.GetIPProperties().GetIPv4Properties()
                                If ((ipv4 IsNot Nothing) AndAlso (ipv4.Index < bestIndex)) Then
                                    bestIndex = ipv4.Index
                                    bestMac = physicalAddress
                                End If
                            End If
                        End If
                    End If
                Next
                Dim formatted As String = ""
                Dim i As Integer
                If (bestMac.Length > 0) Then
                    ' The address is split into two-character pairs joined by lg(144). For
                    ' example, 001122334455 gives six pairs with five separators. An odd trailing
                    ' character is dropped by the integer division.
                    For i = 0 To (bestMac.Length \ 2) - 1
                        If (i > 0) Then
                            formatted = (formatted & d.ResourceCrypto.lg(144))
                        End If
                        formatted = (formatted & bestMac.Substring((i * 2), 2))
                    Next i
                    _cachedNetworkId = formatted
                Else
                    ' With no matching adapter, or when any step throws, the value comes from
                    ' GetAdapterMacAddress instead.
                    _cachedNetworkId = GetAdapterMacAddress()
                End If
            Catch
                _cachedNetworkId = GetAdapterMacAddress()
            End Try
            _hasProxyUrl = True
            If String.Equals(_cachedNetworkId, String.Empty) Then
                _cachedNetworkId = ""
            End If
        End If
        Return _cachedNetworkId
    End Function

    ''' <summary>
    ''' Returns the property from the first instance whose value converts to a string, even if that
    ''' string is empty. Any failure to enumerate yields an empty string.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Friend Shared Function GetWmiPropertyValue(ByVal className As String, ByVal propertyName As String) As String
        Dim value As String = ""
        Try
            Dim managementClass As New ManagementClass(className)
            Dim instances As ManagementObjectCollection = managementClass.GetInstances()
            For Each instance As ManagementObject In instances
                If (value = "") Then
                    Try
                        ' A null property value throws here; value is reset and the next instance
                        ' is tried.
                        value = instance(propertyName).ToString()
                        Exit For
                    Catch
                        value = ""
                    End Try
                End If
            Next
        Catch
            value = ""
        End Try
        Return value
    End Function

End Class
End Namespace
