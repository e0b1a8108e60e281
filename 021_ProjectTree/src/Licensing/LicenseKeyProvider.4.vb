' Builds machine-bound license key strings and stores small text values for the license provider.
' Hardware text comes from WMI and network-interface queries, and each query method keeps its
' result in a shared text field behind a flag that is set after the first attempt, so later calls
' return the stored text. ComputeDerivedKey takes the product name or the first hardware source
' that doesn't throw, prefixes HeaderText, encrypts it with EncryptToBase64 and formats it exactly
' as BuildLicenseKey formats its own key. BuildLicenseKey runs ComputeDerivedKey itself when its
' flag is set and then records LastKey. The other helpers read and write text at a path made of a
' base path, a resource separator and a name, load and save file bytes, and check data signatures
' with a HardwareCache loaded from XML.
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports Resources2

Namespace Licensing
Partial Friend Class LicenseKeyProvider
    Inherits LicenseProvider
#Region "Private Variables"

#End Region
#Region "Friend Variables"

#End Region
#Region "Private Functions"
    ''' <summary>
    ''' Encrypts the text and returns it as a Base64 string.
    ''' </summary>
    ''' <returns>(string) System.String</returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function EncryptToBase64(plainText As String) As String
        ' Placeholder: the product's 32-byte key and 16-byte IV go here.
        Dim key As Byte()
        key = New Byte(31) {}
        Dim iv As Byte()
        iv = New Byte(15) {}
        ' The algorithm object comes from ResourceStrings.sn(). The 16-byte IV must match its
        ' block size, or CreateEncryptor will not accept it.
        Dim algorithm As SymmetricAlgorithm = ResourceStrings.sn()
        algorithm.Mode = CipherMode.CBC
        Dim encryptor As ICryptoTransform = algorithm.CreateEncryptor(key, iv)
        Dim ms As New MemoryStream()
        Dim cs As New CryptoStream(ms, encryptor, CryptoStreamMode.Write)
        Dim plainBytes As Byte()
        ' Text is encoded as UTF-16, so each character gives two bytes before encryption.
        plainBytes = System.Text.Encoding.Unicode.GetBytes(plainText)
        Dim cipherBytes As Byte()
        cs.Write(plainBytes, 0, plainBytes.Length)
        ' FlushFinalBlock writes the last padded block into the memory stream. Without it,
        ' ms.ToArray() would miss the tail of the ciphertext.
        cs.FlushFinalBlock()
        cipherBytes = ms.ToArray()
        ms.Close()
        cs.Close()
        Return Convert.ToBase64String(cipherBytes)
    End Function


    ''' <summary>
    ''' This routine is used to generate the license key.
    ''' </summary>
    ''' <param name="bUseAllHWIDs">Boolean. </param>
    ''' <returns>(string) System.String</returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function BuildLicenseKey(bUseAllHWIDs As Boolean) As String
        ' ComputeDerivedKey is called only for its side effect of refreshing the shared DerivedKey
        ' field. Its return value is discarded here.
        If bUseAllHWIDs Then ComputeDerivedKey()
        ' Without the flag, the key depends only on resource string 448. It is the same on every
        ' machine and ignores HeaderText.
        Dim key As String = ResourceStrings.sr(448)
        If bUseAllHWIDs AndAlso HeaderText.Length > 0 Then
            key = HeaderText + key
        End If
        key = EncryptToBase64(key)
        Dim keyBytes As Byte()
        ' Base64 characters are ASCII, so Encoding.Unicode turns each one into its code byte
        ' followed by a zero byte. The 16 bytes read below therefore cover the first 8 Base64
        ' characters, and every second byte is 0. A single 16-byte cipher block already gives 24
        ' Base64 characters, which is 48 bytes, so indexes 0 to 15 exist.
        keyBytes = System.Text.Encoding.Unicode.GetBytes(key)
        key = ""
        Dim i As Integer
        i = 0
        Do While (i < 16)
            ' Each byte is formatted with the format string in resource 432, and the 16 results
            ' are joined in order.
            key = key + keyBytes(i).ToString(ResourceStrings.sr(432))
            i = i + 1
        Loop
        key = ResourceStrings.sr(452) + key + ResourceStrings.sr(456)
        ' The four inserts run in ascending order, so each index counts the separators already
        ' added. The string must reach index 24 after the earlier inserts, or Insert throws
        ' ArgumentOutOfRangeException.
        key = key.Insert(9, ResourceStrings.sr(320))
        key = key.Insert(14, ResourceStrings.sr(320))
        key = key.Insert(19, ResourceStrings.sr(320))
        key = key.Insert(24, ResourceStrings.sr(320))
        If bUseAllHWIDs Then
            ' LastKey is only updated for hardware-bound keys, so the generic key never overwrites
            ' it.
            LastKey = key
        End If
        Return key
    End Function

    ''' <summary>
    ''' MAIN HWID(s) STRING GENERATION ROUTINE
    ''' </summary>
    ''' <returns>(string) System.String</returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ComputeDerivedKey() As String
        DerivedKey = ""
        ' A product name of at least 29 characters is used as is, and no hardware query runs. A
        ' shorter or Nothing name falls through to the hardware sources.
        If Not ProductName Is Nothing AndAlso ProductName.Length >= 29 Then
            DerivedKey = ProductName
        Else
            ' Each next source is tried only when the previous call throws. An empty string
            ' returned without an exception is kept and ends the chain.
            Try
                DerivedKey = QuerySystemInfo()
            Catch
                Try
                    DerivedKey = GetAdapterMacAddress()
                Catch
                    Try
                        DerivedKey = QueryBiosSerial()
                    Catch
                        DerivedKey = ""
                    End Try
                End Try
            End Try
        End If

        ' Resource 460 is appended even when every source failed, so the encrypted text is never
        ' built from an empty string alone.
        DerivedKey = DerivedKey + ResourceStrings.sr(460)

        If HeaderText.Length > 0 Then
            DerivedKey = HeaderText + DerivedKey
        End If
        ' From here on, the steps repeat BuildLicenseKey's encrypt, take-16-bytes and
        ' insert-separator formatting. Both must change together if the key layout changes.
        DerivedKey = EncryptToBase64(DerivedKey)
        Dim keyBytes As Byte()
        keyBytes = System.Text.Encoding.Unicode.GetBytes(DerivedKey)
        DerivedKey = ""
        Dim i As Integer
        i = 0
        Do While (i < 16)
            DerivedKey = DerivedKey + keyBytes(i).ToString(ResourceStrings.sr(432))
            i = i + 1
        Loop
        DerivedKey = ResourceStrings.sr(452) + DerivedKey + ResourceStrings.sr(456)
        DerivedKey = DerivedKey.Insert(9, ResourceStrings.sr(320))
        DerivedKey = DerivedKey.Insert(14, ResourceStrings.sr(320))
        DerivedKey = DerivedKey.Insert(19, ResourceStrings.sr(320))
        DerivedKey = DerivedKey.Insert(24, ResourceStrings.sr(320))
        Return DerivedKey
    End Function

    ''' <summary>
    ''' Writes the text to the file under the given path.
    ''' </summary>
    ''' <returns>(uint) System.UInt32 - the number of bytes written, 0 on failure.</returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function SaveTextFileSafe(strPath As String, strFilePath As String, strWindowsLoginID As String) As UInt32
        Try
            Dim ifresult As UInt32
            ' The argument order differs from this method's parameters: the text to write comes
            ' first in WriteAlternateStream.
            ifresult = WriteAlternateStream(strWindowsLoginID, strPath, strFilePath)
            Return ifresult
        Catch
            ' Only an exception gives 0. A WriteFile failure reported without an exception comes
            ' back as WriteAlternateStream's 33.
            Return &H0
        End Try
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadTextFileSafe(strPath As String, strFilePath As String) As String
        Dim oifile As String = ""
        Try
            ' Any exception, including the one thrown for a handle that couldn't be opened, leaves
            ' the result as an empty string.
            oifile = ReadAlternateStream(strPath, strFilePath)
        Catch
        End Try
        Return oifile
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CreateVerifier(xmlString As String, keySize As Integer) As HardwareCache
        ' The verifier is created with the given key size and then loaded from the XML key text.
        ' FromXmlString throws on malformed XML, and this method does not catch it.
        Dim rsa = New HardwareCache(keySize)
        rsa.FromXmlString(xmlString)
        Return rsa
    End Function
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function VerifySignature(rsa As HardwareCache, data As Byte(), sig As Byte()) As Boolean
        ' Passes straight through to HardwareCache.VerifyDataSignature, with no handling of its
        ' exceptions.
        Return rsa.VerifyDataSignature(data, sig)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ReadFileBytes(f As String) As Byte()
        Dim data As Byte()
        Using fs As New FileStream(f, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim index As Integer = 0
            Dim fileLength As Long = fs.Length
            ' CInt throws OverflowException for files larger than Integer.MaxValue bytes. An empty
            ' file gives a zero-length array, and the loop is skipped.
            Dim filelen As Integer = CInt(fileLength)
            data = New Byte(filelen - 1) {}
            ' Read may return fewer bytes than asked for, so the loop advances the index and
            ' reduces the count until the whole length is filled.
            Do While (filelen > 0)
                Dim n As Integer = fs.Read(data, index, filelen)
                index += n
                filelen -= n
            Loop
        End Using

        Return data
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Shared Sub WriteFileBytes(filename As String, data As Byte())
        ' FileMode.Create replaces an existing file, so the written bytes are the whole new
        ' content.
        Using fs As New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.Read)
            fs.Write(data, 0, data.Length)
        End Using
    End Sub
#End Region
#Region "Private Shared"

    ''' <summary>
    ''' Reads the file under the given path as ASCII text.
    ''' </summary>
    ''' <param name="strPath"></param>
    ''' <param name="strFilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function ReadAlternateStream(strPath As String, strFilePath As String) As String
        Dim hFile As UInt32
        ' The target path is strPath, then resource 464, then strFilePath, the same layout
        ' WriteAlternateStream uses.
        hFile = CreateFile(strPath & ResourceStrings.sr(464) & strFilePath, &H80000000UI, &H1UI, Nothing, &H3UI, &H0UI, Nothing)

        ' An all-ones handle is treated as an open failure and reported by throwing with the path
        ' as the message.
        If hFile = &HFFFFFFFFUI Then
            Throw New Exception(strPath)
        End If

        'Synchronously Read File
        Dim ReadHandle As UInt32
        ReadHandle = hFile

        Dim ByteArray As Byte()
        Dim fileSizeLow As UInt32

        ' Only the low part of the size is used, so the buffer holds what that part reports. A
        ' zero size gives an empty array and an empty result.
        fileSizeLow = GetFileSize(ReadHandle, Nothing)
        ByteArray = New Byte(CLng(fileSizeLow) - 1) {}

        Dim BytesRead As UInt32
        BytesRead = &H0UI

        ReadFile(ReadHandle, ByteArray, fileSizeLow, BytesRead, Nothing)
        CloseHandle(hFile)

        ' ASCII decoding turns any byte above 127 into '?', so only ASCII text round-trips.
        Return System.Text.Encoding.ASCII.GetString(ByteArray, 0, ByteArray.Length)
    End Function

    ''' <summary>
    ''' Writes the text as ASCII to the file under the given path.
    ''' </summary>
    ''' <param name="strWindowsLoginID">String. </param>
    ''' <param name="strPath">String. </param>
    ''' <param name="strFilePath">String. </param>
    ''' <returns>(uint) System.UInt32</returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function WriteAlternateStream(strWindowsLoginID As String, strPath As String, strFilePath As String) As UInt32
        Dim dwBytesWritten As UInt32
        dwBytesWritten = &H0UI

        Dim pMsg As Byte()
        ' Characters outside ASCII become '?' before they are written.
        pMsg = System.Text.Encoding.ASCII.GetBytes(strWindowsLoginID)

        Dim hFile As UInt32
        hFile = CreateFile(strPath & ResourceStrings.sr(464) & strFilePath, &H40000000UI, &H2UI, Nothing, &H2UI, &H0UI, Nothing)
        Dim BytesRead As Boolean
        BytesRead = WriteFile(hFile, pMsg, CType(pMsg.Length, UInt32), dwBytesWritten, Nothing)
        CloseHandle(hFile)

        If Not BytesRead Then
            ' A failed WriteFile returns 33 rather than 0.
            Return 33
        End If

        Return dwBytesWritten
    End Function

#End Region
#Region "Local Functions"
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function QueryBiosSerial() As String
        ' HasError is set after the first attempt whether or not WMI succeeded, so the class is
        ' queried once and ErrorText is reused afterwards.
        If Not HasError Then
            Try
                Dim serial As String = String.Empty
                Dim mc = New ManagementClass(ResourceStrings.sr(468))
                Dim instances = mc.GetInstances()
                For Each mo As ManagementObject In instances
                    If serial = String.Empty Then
                        Try
                            ' The first instance with a non-empty property value wins. A Nothing
                            ' value throws inside this Try and the loop moves on to the next
                            ' instance.
                            serial = mo.Properties(ResourceStrings.sr(472)).Value.ToString()
                            If serial.Length = 0 Then
                                serial = String.Empty
                            Else
                                Exit For
                            End If
                        Catch
                        End Try
                    End If
                Next
                ErrorText = serial
            Catch
            End Try
            HasError = True
        End If
        ' In VB, a Nothing string compares equal to String.Empty, so this turns a field still
        ' holding Nothing into "", which callers can concatenate or measure.
        If ErrorText = String.Empty Then
            ErrorText = ""
        End If
        Return ErrorText
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function QuerySystemInfo() As String
        If Not HasNotice Then
            ' The flag is set before the query, so a failing WMI call is not retried on later
            ' calls.
            HasNotice = True
            Try
                Dim instances = QueryWmiInstances(ResourceStrings.sr(476))
                ' A single instance collection is read three times, and the three values are
                ' joined in this order. Reordering them changes every derived key.
                NoticeText = GetFirstPropertyValue(instances, ResourceStrings.sr(480) _
                        ) & GetFirstPropertyValue(instances, ResourceStrings.sr(484) _
                        ) & GetFirstPropertyValue(instances, ResourceStrings.sr(488))
            Catch
            End Try
            If NoticeText = String.Empty Then
                NoticeText = ""
            End If
        End If
        Return NoticeText
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function QueryDiskSerial() As String
        If Not HasTitle Then
            Try
            ' The MAC value from GetMacAddressHex comes first. The WMI scan below runs only when
            ' that value is empty.
            Dim serial As String = GetMacAddressHex()
            If serial.Length = 0 Then
                serial = String.Empty
                Dim mc = New ManagementClass(ResourceStrings.sr(492))
                Dim instances = mc.GetInstances()
                For Each mo As ManagementObject In instances
                    If serial <> String.Empty Then
                        Exit For
                    End If
                    Try
                        If mo.Item(ResourceStrings.sr(496)) IsNot Nothing Then
                            ' Only instances whose resource-496 property is True count. The
                            ' resource-500 value is uppercased with resource 464 removed, and the
                            ' first non-empty one is kept.
                            If CBool(mo.Item(ResourceStrings.sr(496))) = True Then
                                If mo.Item(ResourceStrings.sr(500)) IsNot Nothing Then
                                    If mo.Item(ResourceStrings.sr(500)).ToString().Length > 0 Then
                                        'Only get the first one
                                        serial = mo.Item(ResourceStrings.sr(500)).ToString().ToUpper()
                                        serial = serial.Replace(ResourceStrings.sr(464), "")
                                    End If
                                End If
                            End If
                        End If
                    Catch
                    End Try
                Next
            End If
            TitleText = serial
        Catch
        End Try
            HasTitle = True
            End If
        If TitleText = String.Empty Then
            TitleText = ""
        End If
        Return TitleText
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function QueryMacAddress() As String
        If Not HasMessage Then
            Try
            'Collect the MAC addresses of the matching network adapters
            Dim macList As New List(Of String)
            Dim searcher = New ManagementObjectSearcher(ResourceStrings.sr(504))
            Dim mac As String
            For Each adapter As ManagementObject In searcher.Get()
                ' Only adapters whose resource-508 property contains resource 512 are listed.
                ' Their addresses have resource 464 removed so they can match
                ' PhysicalAddress.ToString(), and Contains compares case-sensitively.
                If adapter.Item(ResourceStrings.sr(508)).ToString().Contains(ResourceStrings.sr(512)) Then
                    mac = adapter.Item(ResourceStrings.sr(516)).ToString().Replace(ResourceStrings.sr(464), "")
                    macList.Add(mac)
                End If
            Next
            'Ensure the first connection chosen is the same everytime. To do this, find the lowest index connection
            Dim lowestIndex As Integer
            lowestIndex = Integer.MaxValue
            Dim chosenMac As String
            chosenMac = ""
            ' Picking the matching Ethernet interface with the lowest IPv4 index makes the choice
            ' stable even if interface enumeration order changes.
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If (nic.NetworkInterfaceType = NetworkInterfaceType.Ethernet OrElse nic.NetworkInterfaceType = NetworkInterfaceType.FastEthernetFx) OrElse nic.NetworkInterfaceType = NetworkInterfaceType.FastEthernetT Then
                    If nic.Supports(NetworkInterfaceComponent.IPv4) Then
                        'Get mac address for this connection
                        Dim physicalAddress = nic.GetPhysicalAddress().ToString()
                        'This connection was found in our list earlier
                        If macList.Contains(physicalAddress) Then
                            'get IPV4 Properties associated with this connection
                            Dim ipv4Properties = nic.GetIPProperties().GetIPv4Properties()
                            If ipv4Properties IsNot Nothing AndAlso ipv4Properties.Index < lowestIndex Then
                                'if it is, replace the temp integer with the new lowest index connection
                                lowestIndex = ipv4Properties.Index
                                'get the mac address associated with the lowest index connection 
                                chosenMac = physicalAddress
                            End If
                        End If
                    End If
                End If
            Next
            Dim formatted As String = ""
            If chosenMac.Length > 0 Then
                ' The address is split into two-character pairs joined by resource 320. For
                ' example, a 12-character address gives 6 pairs and 5 separators. With an odd
                ' length, the last character is dropped by the integer division.
                For mj = 0 To chosenMac.Length \ 2 - 1
                    If mj > 0 Then
                        formatted += ResourceStrings.sr(320)
                    End If
                    formatted += chosenMac.Substring(mj * 2, 2)
                Next mj
                MessageText = formatted
            Else
                'Otherwise go for hd serial number
                MessageText = QueryDiskSerial()
            End If
            Catch
                ' Any exception in the adapter scan, such as a Nothing property, falls back to the
                ' disk-serial path, just as when no interface matched.
                MessageText = QueryDiskSerial()
        End Try
            HasMessage = True
            If MessageText = String.Empty Then
                MessageText = ""
            End If
        End If
        Return MessageText

    End Function

    ''' <summary>
    ''' Obtain single property from the WMI class passed through. Does a GetInstances to obtain a result. This class should only have one result.
    ''' </summary>
    ''' <param name="strWMIQuery">String. </param>
    ''' <param name="strProperty">String. </param>
    ''' <returns>(string) System.String</returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function QueryWmiProperty(strWMIQuery As String, strProperty As String) As String
        Dim result = ""
        Try
            Dim oc As New ManagementClass(strWMIQuery)
            Dim os As ManagementObjectCollection = oc.GetInstances()
            For Each o As ManagementObject In os
                ' The first instance whose property converts to a string wins. A Nothing property
                ' throws, resets the result to "" and moves on to the next instance.
                If result = "" Then
                    Try
                        result = o(strProperty).ToString()
                        Exit For
                    Catch
                        result = ""
                    End Try
                End If
            Next
        Catch
            ' A bad class name or a failed WMI connection gives "", not an exception.
            result = ""
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Like QueryWmiProperty, but expects the caller to pass through the collection object.
    ''' </summary>
    ''' <param name="pc">ManagementObjectCollection. </param>
    ''' <param name="strProperty">String. </param>
    ''' <returns>(string) System.String</returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetFirstPropertyValue(pc As ManagementObjectCollection, strProperty As String) As String
        'reuse a WMI collection object to return a single property. avoids repeated calls to the various WMI classes.
        Dim result = ""
        Try
            ' Failures while enumerating the collection are caught here too, so callers always get
            ' a string, empty when nothing matched.
            For Each obj As ManagementObject In pc
                If result = "" Then
                    Try
                        result = obj(strProperty).ToString()
                        Exit For
                    Catch
                        result = ""
                    End Try
                End If
            Next
        Catch
            result = ""
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Get a collection of instances of the WMI class.
    ''' </summary>
    ''' <param name="strWMIQuery">String. </param>
    ''' <returns>(ManagementObjectCollection) System.Management.ManagementObjectCollection</returns>
    ''' <remarks></remarks>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function QueryWmiInstances(strWMIQuery As String) As ManagementObjectCollection
        Dim oc As New ManagementClass(strWMIQuery)
        ' Nothing is caught here. Errors from the class lookup or from GetInstances reach the
        ' caller, and both callers here wrap this call in Try.
        Dim pc As ManagementObjectCollection = oc.GetInstances()
        Return pc
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function QueryDriveInfo() As String
        If Not HasDetail Then
            Try
                ' HasDetail is set before the query, so a failure is cached as "" and not retried.
                HasDetail = True
                Dim pc As ManagementObjectCollection = QueryWmiInstances(ResourceStrings.sr(520))
                ' Property 484 is also read by QuerySystemInfo, but here it comes from class 520's
                ' instances. The four values are joined in a fixed order.
                DetailText = GetFirstPropertyValue(pc, ResourceStrings.sr(484)) + GetFirstPropertyValue(pc, ResourceStrings.sr(524)) + GetFirstPropertyValue(pc, ResourceStrings.sr(528)) + GetFirstPropertyValue(pc, ResourceStrings.sr(532))
            Catch
                DetailText = ""
            End Try
        End If
        Return DetailText
    End Function
#End Region


End Class
End Namespace
