' Derives machine-bound activation keys and provides helpers for file input and output and for
' signature checks. BuildHardwareKey and BuildMachineKey each take a seed string, optionally
' prefix it with KeyPrefix, encrypt it with EncryptString, and reduce the first 16 UTF-16 bytes of
' the Base64 result to a formatted, separator-grouped key. BuildMachineKey seeds from
' ActivationKey or from one of the WMI or network lookups below, and stores its result in
' AlternateFileName; BuildHardwareKey with isMain refreshes that first and then stores its own
' result in DefaultFileName. Each lookup caches its value in a shared field guarded by a Has flag,
' so WMI is queried at most once per flag.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Internal2

Namespace Licensing
Partial Friend Class ActivationLicenseProvider
    Inherits LicenseProvider

#Region "Licensefunctions"
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function EncryptString(ByVal value As String) As String
        ' Key and IV are fixed, so the same input always yields the same ciphertext, which keeps
        ' every key derived from it reproducible across calls.
        Dim key As Byte() = Text.Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_32_BYTES_LONG___")
        Dim iv As Byte() = Text.Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")
        Dim algorithm As Security.Cryptography.SymmetricAlgorithm = ResourceStrings.CreateCipher()
        algorithm.Mode = Security.Cryptography.CipherMode.CBC
        Dim transform As Security.Cryptography.ICryptoTransform = algorithm.CreateEncryptor(key, iv)
        Dim memory As IO.MemoryStream = New IO.MemoryStream()
        Dim crypto As Security.Cryptography.CryptoStream = New Security.Cryptography.CryptoStream(memory, transform, Security.Cryptography.CryptoStreamMode.Write)
        ' Input is encoded as UTF-16, so a 10-character value gives 20 plaintext bytes, padded by
        ' the cipher to at least one block.
        Dim plain() As Byte = Text.Encoding.Unicode.GetBytes(value)
        crypto.Write(plain, 0, plain.Length)
        ' FlushFinalBlock writes the padded last block; reading memory before it would return the
        ' ciphertext without that block.
        crypto.FlushFinalBlock()
        Dim encrypted() As Byte = memory.ToArray()
        memory.Close()
        crypto.Close()
        Return Convert.ToBase64String(encrypted)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function BuildHardwareKey(ByVal isMain As Boolean) As String
        If isMain Then
            ' Refreshes AlternateFileName as a side effect only when isMain; the returned machine
            ' key is not used here.
            BuildMachineKey()
        End If
        Dim result As String = ResourceStrings.GetString(660)
        If isMain AndAlso KeyPrefix.Length > 0 Then
            result = KeyPrefix & result
        End If
        result = EncryptString(result)
        ' The cipher output is at least one 16-byte block, so the Base64 text has at least 24
        ' characters and 48 UTF-16 bytes; indexes 0 to 15 are therefore always present. Base64 is
        ' ASCII, so every second byte is zero and the 16 bytes come from the first eight
        ' characters.
        Dim bytes() As Byte = Text.Encoding.Unicode.GetBytes(result)
        result = ""

        Dim index As Integer = 0
        Do While index < 16
            result &= bytes(index).ToString(ResourceStrings.GetString(644))
            index += 1
        Loop

        result = ResourceStrings.GetString(664) & result & ResourceStrings.GetString(668)

        ' The insertions run in order and each index counts separators already added, so
        ' reordering them or changing the length of string 536 moves every later group.
        result = result.Insert(9, ResourceStrings.GetString(536))
        result = result.Insert(14, ResourceStrings.GetString(536))
        result = result.Insert(19, ResourceStrings.GetString(536))
        result = result.Insert(24, ResourceStrings.GetString(536))
        If isMain Then
            DefaultFileName = result
        End If
        Return result
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function BuildMachineKey() As String
        AlternateFileName = ""
        ' An ActivationKey of 29 or more characters replaces the hardware lookups entirely.
        If ActivationKey IsNot Nothing AndAlso ActivationKey.Length >= 29 Then
            AlternateFileName = ActivationKey
        Else
            Try
                ' The fallbacks run only when a lookup throws. GetBoardSerial catches its own
                ' errors, so it normally returns an empty or cached value and the later lookups
                ' are not reached.
                AlternateFileName = GetBoardSerial()
            Catch
                Try
                    AlternateFileName = GetNetworkMacAddress()
                Catch
                    Try
                        AlternateFileName = GetProcessorId()
                    Catch
                        AlternateFileName = ""
                    End Try
                End Try
            End Try
        End If

        AlternateFileName = AlternateFileName & ResourceStrings.GetString(672)

        If KeyPrefix.Length > 0 Then
            AlternateFileName = KeyPrefix & AlternateFileName
        End If
        AlternateFileName = EncryptString(AlternateFileName)
        Dim bytes() As Byte = Text.Encoding.Unicode.GetBytes(AlternateFileName)
        ' An Integer declared without a value starts at 0 in Visual Basic, so the loop begins at
        ' the first byte.
        Dim index As Integer
        AlternateFileName = ""
        While index < 16
            AlternateFileName = AlternateFileName & bytes(index).ToString(ResourceStrings.GetString(644))
            index += 1
        End While
        ' Same formatting as in BuildHardwareKey, so both keys share a layout and differ only in
        ' their seed.
        AlternateFileName = ResourceStrings.GetString(664) & AlternateFileName & ResourceStrings.GetString(668)
        AlternateFileName = AlternateFileName.Insert(9, ResourceStrings.GetString(536))
        AlternateFileName = AlternateFileName.Insert(14, ResourceStrings.GetString(536))
        AlternateFileName = AlternateFileName.Insert(19, ResourceStrings.GetString(536))
        AlternateFileName = AlternateFileName.Insert(24, ResourceStrings.GetString(536))
        Return AlternateFileName
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TryWriteFile(ByVal appname As String, ByVal subdirectory As String, ByVal aes As String) As UInteger
        Try
            ' Argument order differs from this method's own parameters: the content comes first.
            Dim written As UInteger = WriteFileAscii(aes, appname, subdirectory)
            Return written
        Catch
            Return 0UI
        End Try
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TryReadFile(ByVal appname As String, ByVal device As String) As String
        Try
            ' The exception ReadFileAscii throws for a handle it cannot open ends up here, so a
            ' missing file and an empty file both give "".
            Return ReadFileAscii(appname, device)
        Catch
            Return ""
        End Try
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CreateRsaFromXml(ByVal xml As String, ByVal keySize As Integer) As LicenseState
        ' The instance is created with keySize before the XML is loaded; the loaded XML then
        ' supplies the key parameters.
        Dim rsa As New LicenseState(keySize)
        rsa.FromXmlString(xml)
        Return rsa
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function VerifyRsaSignature(ByVal rsa As LicenseState, ByVal data() As Byte, ByVal signature As Byte()) As Boolean

        ' Returns the result of LicenseState.VerifyData for the raw data against the signature
        ' bytes.
        Return rsa.VerifyData(data, signature)

    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadFileBytes(ByVal path As String) As Byte()
        Dim buffer() As Byte

        Using fs As IO.FileStream = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Dim offset As Integer = 0
            Dim length As Long = fs.Length
            ' CInt throws OverflowException for files longer than Integer.MaxValue bytes. A
            ' zero-length file gives ReDim buffer(-1), an empty array, and the loop is skipped.
            Dim size As Integer = CInt(length)
            ReDim buffer(size - 1)

            ' FileStream.Read may return fewer bytes than requested, so the loop advances offset
            ' and shrinks size until the whole file has been read.
            While size > 0
                Dim bytesRead As Integer = fs.Read(buffer, offset, size)
                offset += bytesRead
                size -= bytesRead
            End While
        End Using
        Return buffer
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Shared Sub WriteFileBytes(ByVal path As String, ByVal data As Byte())
        ' FileMode.Create truncates an existing file or creates a new one, and FileShare.Read lets
        ' other readers open it while it is being written.
        Using _
            fs As IO.FileStream =
                New IO.FileStream(path, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Read)
            fs.Write(data, 0, data.Length)
        End Using
    End Sub

#End Region

#Region "IntroFunctions"

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function ReadFileAscii(ByVal appname As String, ByVal device As String) As String
        ' Win32 CreateFile with GENERIC_READ, FILE_SHARE_READ and OPEN_EXISTING; the path is
        ' appname, string 676 and device joined together.
        Dim handle As UInteger = CreateFile(appname & ResourceStrings.GetString(676) & device, &H80000000UI, 1UI, IntPtr.Zero, 3UI, 0UI,
                                       IntPtr.Zero)

        ' UInteger.MaxValue is the 32-bit form of INVALID_HANDLE_VALUE, which marks a failed open.
        If handle <> UInteger.MaxValue Then
            Dim fileSize As UInteger = GetFileSize(handle, IntPtr.Zero)
            ' A zero-byte file gives an empty buffer because the upper bound is -1.
            Dim databuffer(CLng(fileSize) - 1) As Byte
            Dim bytesRead As UInteger = 0UI
            ReadFile(handle, databuffer, fileSize, bytesRead, IntPtr.Zero)

            CloseHandle(handle)

            ' The whole buffer is decoded as ASCII, using its allocated length rather than
            ' bytesRead.
            Return Text.Encoding.ASCII.GetString(databuffer, 0, databuffer.Length)
        Else
            Throw New Exception(appname)
        End If
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function WriteFileAscii(ByVal aes As String, ByVal appname As String, ByVal subdirectory As String) As UInteger
        Dim bytesWritten As UInteger = 0UI
        ' ASCII encoding replaces characters above 127 with '?', so only ASCII content is written
        ' unchanged.
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes(aes)
        ' GENERIC_WRITE, FILE_SHARE_WRITE and CREATE_ALWAYS: an existing file at the path is
        ' overwritten.
        Dim handle As UInteger =
                CreateFile(appname & ResourceStrings.GetString(676) & subdirectory, &H40000000UI, 2UI, IntPtr.Zero, 2UI, 0UI,
                   IntPtr.Zero)

        Dim result As Boolean =
              WriteFile(handle, data, CUInt(data.Length), bytesWritten, IntPtr.Zero)

        CloseHandle(handle)

        If Not result Then
            Return 33UI
        Else
            Return bytesWritten
        End If
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetProcessorId() As String
        ' HasSessionToken is set even when the WMI query fails, so a failed lookup is not retried
        ' and SessionToken keeps its earlier value.
        If Not HasSessionToken Then
            Try
                Dim pc As String = String.Empty
                Dim moc As Management.ManagementClass = New Management.ManagementClass(ResourceStrings.GetString(680))
                Dim moic As Management.ManagementObjectCollection = moc.GetInstances()

                For Each mo As Management.ManagementObject In moic
                    ' Takes property 684 from the first instance where it is non-empty. Instances
                    ' whose property is missing or throws are skipped by the inner Catch.
                    If pc = String.Empty Then
                        Try
                            pc = mo.Properties(ResourceStrings.GetString(684)).Value.ToString()
                            If pc.Length = 0 Then
                                pc = String.Empty
                            Else
                                Exit For
                            End If
                        Catch
                        End Try
                    End If
                Next
                SessionToken = pc
            Catch
            End Try
            HasSessionToken = True
        End If

        If String.Equals(SessionToken, String.Empty) Then
            SessionToken = ""
        End If
        Return SessionToken
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetBoardSerial() As String
        If Not HasServerNonce Then
            ' The flag is set before the query, so an exception still marks the value as fetched.
            HasServerNonce = True
            Try
                Dim processorIdList As Management.ManagementObjectCollection = GetWmiInstances(ResourceStrings.GetString(688))

                Dim sProcId As String = ReadFirstProperty(processorIdList, ResourceStrings.GetString(692))
                Dim sProcId1 As String = ReadFirstProperty(processorIdList, ResourceStrings.GetString(4))
                Dim sProcId2 As String = ReadFirstProperty(processorIdList, ResourceStrings.GetString(696))

                ' Concatenates three properties of the same WMI collection in a fixed order;
                ' changing the order changes every key derived from this value.
                ServerNonce = sProcId & sProcId1 & sProcId2
            Catch
            End Try

            If String.Equals(ServerNonce, String.Empty) Then
                ServerNonce = ""
            End If
        End If
        Return ServerNonce
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetAdapterMacAddress() As String
        If Not HasClientId Then
            Try
                Dim mac As String = GetPhysicalAddress()
                ' WMI class 700 is consulted only when GetPhysicalAddress returns an empty string.
                ' If that call throws, the outer Catch leaves ClientId unchanged.
                If mac.Length = 0 Then
                    mac = String.Empty
                    Dim moc As Management.ManagementClass = New Management.ManagementClass(ResourceStrings.GetString(700))
                    Dim moic As Management.ManagementObjectCollection = moc.GetInstances()

                    For Each mo As Management.ManagementObject In moic
                        If mac <> String.Empty Then Exit For
                        Try
                            If mo(ResourceStrings.GetString(704)) IsNot Nothing Then
                                ' Uses the first instance whose flag property 704 is true and
                                ' whose property 708 is non-empty. The value is uppercased and
                                ' string 676 is removed from it.
                                If CBool(mo(ResourceStrings.GetString(704))) = True Then
                                    If mo(ResourceStrings.GetString(708)) IsNot Nothing Then
                                        If mo(ResourceStrings.GetString(708)).ToString.Length > 0 Then
                                            mac = mo(ResourceStrings.GetString(708)).ToString.ToUpper
                                            mac = mac.Replace(ResourceStrings.GetString(676), "")
                                        End If
                                    End If
                                End If
                            End If
                        Catch
                        End Try
                    Next
                End If
                ClientId = mac
            Catch
            End Try
            HasClientId = True

        End If
        If String.Equals(ClientId, String.Empty) Then
            ClientId = ""
        End If
        Return ClientId

    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function GetPhysicalMacAddress() As String
        If Not HasClientSecret Then
            Try
                Dim macs As New List(Of String)()
                Dim query As New Management.ManagementObjectSearcher(ResourceStrings.GetString(712))
                Dim mo As Management.ManagementObject
                Dim mac As String

                For Each mo In query.Get()
                    ' Collects property 724, with string 676 removed, from every object whose
                    ' property 716 contains string 720. These values are the allowed set for the
                    ' interface scan below.
                    If mo(ResourceStrings.GetString(716)).ToString().Contains(ResourceStrings.GetString(720)) Then
                        mac = mo(ResourceStrings.GetString(724)).ToString().Replace(ResourceStrings.GetString(676), "")
                        macs.Add(mac)
                    End If
                Next

                Dim nicMac As String
                Dim ipv4 As Net.NetworkInformation.IPv4InterfaceProperties

                Dim lowestindex As String = ""
                Dim lowestvalue As Integer = Integer.MaxValue ' Initialisiere mit dem höchstmöglichen Integer-Wert
                For Each nic As Net.NetworkInformation.NetworkInterface In
                    Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                    If nic.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Ethernet OrElse
                       nic.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.FastEthernetFx OrElse
                       nic.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.FastEthernetT Then
                        If nic.Supports(Net.NetworkInformation.NetworkInterfaceComponent.IPv4) Then
                            nicMac = nic.GetPhysicalAddress.ToString()
                            ' The match succeeds only when a WMI value has the same form as
                            ' PhysicalAddress.ToString, which is uppercase hex with no separators.
                            If macs.Contains(nicMac) Then
                                ipv4 = nic.GetIPProperties.GetIPv4Properties()
                                If ipv4 IsNot Nothing Then
                                    ' Picks the interface with the lowest IPv4 index, so the
                                    ' choice does not depend on the order in which interfaces are
                                    ' enumerated.
                                    If ipv4.Index < lowestvalue Then
                                        lowestvalue = ipv4.Index
                                        lowestindex = nicMac
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

                Dim mac2 As String = ""
                If lowestindex.Length > 0 Then
                    Dim bi As Integer
                    ' Splits the hex string into two-character groups joined by string 536. For
                    ' example, "001A2B3C4D5E" becomes six groups, "00" through "5E".
                    While bi < lowestindex.Length \ 2
                        If bi > 0 Then mac2 &= ResourceStrings.GetString(536)
                        mac2 &= lowestindex.Substring(bi * 2, 2)
                        bi += 1
                    End While
                    ClientSecret = mac2
                Else
                    ' When no listed Ethernet interface matches, or the lookup throws, the result
                    ' comes from GetAdapterMacAddress instead.
                    ClientSecret = GetAdapterMacAddress()
                End If

            Catch
                ClientSecret = GetAdapterMacAddress()
            End Try

            HasClientSecret = True

            If String.Equals(ClientSecret, String.Empty) Then
                ClientSecret = ""
            End If
        End If

        Return ClientSecret

    End Function

#End Region

End Class
End Namespace
