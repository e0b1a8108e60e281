' Builds machine-bound license key strings from hardware identifiers, and also holds helpers for
' named-stream storage, RSA signature checks and whole-file byte I/O. GetLicenseKey(True) first
' runs GetEncCpuId, which reads an identifier from dcx or from one of the cached WMI lookups. Each
' key text is encrypted with EncryptText, and the first 16 bytes of the UTF-16 form of the base64
' result are turned into a grouped key string. The lookups cache their results in shared fields,
' each guarded by a Boolean flag, so WMI is queried at most once per process. Keys are kept in ddh
' and ddg for other members of the partial class.
Imports CalteNor
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices
Imports System.Net.NetworkInformation

Namespace Global.a
    Partial Friend Class ca
        Inherits LicenseProvider

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function EncryptText(ByVal text As String) As String
            ' The key and IV are fixed, so the same text always encrypts to the same base64
            ' output, and a key derived from it can be recomputed and compared later.
            Dim key As Byte() = System.Text.Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_32_BYTES_LONG___")
            Dim iv As Byte() = System.Text.Encoding.ASCII.GetBytes("IV_PLACEHOLDER__")
            Dim alg As SymmetricAlgorithm = c.bs.czu()
            alg.Mode = CipherMode.CBC
            Dim encryptor As ICryptoTransform = alg.CreateEncryptor(key, iv)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, encryptor, CryptoStreamMode.Write)
            ' The text is encoded as UTF-16 before encryption, so each ASCII character contributes
            ' two bytes to the plaintext.
            Dim plain As Byte() = System.Text.Encoding.Unicode.GetBytes(text)
            cs.Write(plain, 0, plain.Length)
            ' FlushFinalBlock writes the padded last block. Without it, ms would be missing the
            ' final block.
            cs.FlushFinalBlock()
            Dim result As Byte() = ms.ToArray()
            ms.Close()
            cs.Close()
            Return Convert.ToBase64String(result)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetLicenseKey(ByVal fp As Boolean) As String
            ' Calling GetEncCpuId here refreshes ddh as a side effect. Its return value is
            ' discarded.
            If (fp = True) Then
                GetEncCpuId()
            End If
            Dim sCpuId As String = c.bs.czy(2380)
            If fp = True AndAlso dco.Length > 0 Then
                sCpuId = dco + sCpuId
            End If
            sCpuId = EncryptText(sCpuId)
            ' The base64 characters are ASCII, so their UTF-16 bytes alternate character and zero.
            ' The 16 bytes used therefore carry only the first 8 base64 characters. A ciphertext
            ' whose base64 is shorter than 8 characters would make de(kk) throw.
            Dim de As Byte() = System.Text.Encoding.Unicode.GetBytes(sCpuId)
            sCpuId = ""
            For kk As Integer = 0 To 15
                sCpuId += de(kk).ToString(c.bs.czy(2364))
            Next
            sCpuId = c.bs.czy(2384) + sCpuId + c.bs.czy(2388)
            ' The inserts are five positions apart. If the separator is one character, each insert
            ' after the first leaves four characters between separators, because every insert
            ' shifts the later text right.
            sCpuId = sCpuId.Insert(9, c.bs.czy(1316))
            sCpuId = sCpuId.Insert(14, c.bs.czy(1316))
            sCpuId = sCpuId.Insert(19, c.bs.czy(1316))
            sCpuId = sCpuId.Insert(24, c.bs.czy(1316))
            ' Only the fingerprint variant is stored in ddg. With fp False, the key is just
            ' returned.
            If (fp = True) Then
                ddg = sCpuId
            End If
            Return sCpuId
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetEncCpuId() As String

            ddh = ""
            ' A dcx value of 29 or more characters takes priority. Shorter or missing values fall
            ' back to the hardware lookups.
            If dcx IsNot Nothing AndAlso dcx.Length >= 29 Then
                ddh = dcx
            Else
                ' Each fallback runs only when the previous source throws. An empty string
                ' returned without an exception is kept, and the next source is not tried.
                Try
                    ddh = GetHardDiskSerialNumber()
                Catch
                    Try
                        ddh = dhb()
                    Catch
                        Try
                            ddh = GetSerial()
                        Catch
                            ddh = ""
                        End Try
                    End Try
                End Try
            End If
            ' The suffix is appended even when every source failed, so the encrypted text is never
            ' empty.
            ddh += c.bs.czy(2392)

            If dco.Length > 0 Then
                ddh = dco + ddh
            End If

            ddh = EncryptText(ddh)

            ' Same formatting as in GetLicenseKey: 16 UTF-16 bytes of the base64 text, formatted
            ' with the same format string, wrapped and split at the same positions.
            Dim ee As Byte() = System.Text.Encoding.Unicode.GetBytes(ddh)
            ddh = ""
            For kk As Integer = 0 To 15
                ddh += ee(kk).ToString(c.bs.czy(2364))
            Next
            ddh = c.bs.czy(2384) + ddh + c.bs.czy(2388)
            ddh = ddh.Insert(9, c.bs.czy(1316))
            ddh = ddh.Insert(14, c.bs.czy(1316))
            ddh = ddh.Insert(19, c.bs.czy(1316))
            ddh = ddh.Insert(24, c.bs.czy(1316))
            Return ddh

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function WriteStream(ByVal path As String, ByVal streamName As String, ByVal data As String) As UInteger
            Try
                ' Any exception, including a failed open or write, is reported as 0, which is also
                ' what a zero-length write returns.
                Return WriteStreamData(data, path, streamName)
            Catch
                Return 0UI
            End Try

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function ReadStream(ByVal path As String, ByVal streamName As String) As String
            Try
                ' ReadStreamData throws when the stream cannot be opened, so an empty string here
                ' means either a missing stream or empty content.
                Return ReadStreamData(path, streamName)
            Catch
                Return ""
            End Try
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function CreateRsa(ByVal xmlPubKeystr As String, ByVal len As Integer) As ca.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL
            ' The RSA wrapper is built with the requested length and then loaded from the XML key,
            ' so the XML must match the format FromXmlString accepts.
            Dim xw As New ca.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL(len)
            xw.FromXmlString(xmlPubKeystr)
            Return xw
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function VerifySignature(ByVal xw As ca.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL, ByVal signature() As Byte, ByVal secuidDatHash() As Byte) As Boolean
            ' The result of the instance's check is returned unchanged.
            Return xw.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(signature, secuidDatHash)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function ReadAllFileBytes(ByVal path As String) As Byte()
            Dim datBuf As Byte()
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim ui As Integer = 0
                ' CInt throws OverflowException for files longer than Integer.MaxValue bytes.
                Dim xx As Long = fs.Length
                Dim ver As Integer = CInt(xx)
                datBuf = New Byte(ver - 1) {}
                ' Read may return fewer bytes than asked for, so the loop advances the offset ui
                ' and shrinks the remaining count ver until the buffer is full.
                Do While ver > 0
                    Dim read As Integer = fs.Read(datBuf, ui, ver)
                    ui += read
                    ver -= read
                Loop
            End Using
            Return datBuf
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Sub WriteAllFileBytes(ByVal path As String, ByVal data As Byte())
            ' FileMode.Create overwrites an existing file, so earlier content is never kept.
            Using fs As New FileStream(path, FileMode.Create, FileAccess.Write, FileShare.Read)
                fs.Write(data, 0, data.Length)
            End Using
        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Function ReadStreamData(ByVal path As String, ByVal streamName As String) As String
            ' The stream is addressed by appending a separator and the stream name to the file
            ' path. UInteger.MaxValue is the failure value checked below.
            Dim windowsFile As UInteger = dgm(path & c.bs.czy(2396) & streamName, &H80000000UI, 1UI, _
                                        IntPtr.Zero, 3UI, 0UI, IntPtr.Zero)
            If windowsFile <> UInteger.MaxValue Then
                Dim num As UInteger = dgk(windowsFile, IntPtr.Zero)
                ' The buffer size comes from dgk. When it reports 0, the bound is -1 and the array
                ' is empty.
                Dim lpBuffer As Byte() = New Byte(CLng(num) - 1) {}
                Dim lpNumberOfBytesRead As UInteger = 0UI
                dgl(windowsFile, lpBuffer, num, lpNumberOfBytesRead, IntPtr.Zero)
                ' The handle is closed before decoding. The byte count read is not checked, and
                ' the whole buffer is decoded as ASCII.
                dgp(windowsFile)
                Return System.Text.Encoding.ASCII.GetString(lpBuffer, 0, lpBuffer.Length)
            End If
            Throw New Exception(path)
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Function WriteStreamData(ByVal dat As String, ByVal path As String, ByVal streamName As String) As UInteger

            Dim lpNumberOfBytesWritten As UInteger = 0UI
            ' ASCII encoding replaces non-ASCII characters with '?', so such characters do not
            ' round-trip through ReadStreamData.
            Dim buf() As Byte = System.Text.Encoding.ASCII.GetBytes(dat)
            Dim fl As UInteger = dgm(path & c.bs.czy(2396) & streamName, &H40000000UI, 2UI, _
                                    IntPtr.Zero, 2UI, 0UI, IntPtr.Zero)
            Dim fineWriteOk As Boolean = dgo(fl, buf, CUInt(buf.Length), lpNumberOfBytesWritten, IntPtr.Zero)
            ' The handle is closed before the result is checked, so it is released on both paths.
            dgp(fl)
            If Not fineWriteOk Then
                ' A failed write returns 33 rather than a byte count.
                Return 33UI
            End If
            Return lpNumberOfBytesWritten
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Function GetSerial() As String
            ' ddj is set even when the query throws, so a failed lookup is cached as its result
            ' and not retried.
            If Not ddj Then
                Try
                    Dim serial As String = String.Empty
                    Dim mangt As New ManagementClass(c.bs.czy(2400))
                    Dim msny As ManagementObjectCollection = mangt.GetInstances()
                    For Each os As ManagementObject In msny
                        ' Scanning stops at the first instance whose property gives a non-empty
                        ' string. Instances whose property is null throw inside ToString, are
                        ' caught, and are skipped.
                        If serial = String.Empty Then
                            Try
                                serial = os.Properties(c.bs.czy(2404)).Value.ToString()
                                If serial.Length = 0 Then
                                    serial = String.Empty
                                Else
                                    Exit For
                                End If
                            Catch
                            End Try
                        End If
                    Next
                    ddi = serial
                Catch
                End Try
                ddj = True
            End If
            ' In VB, Nothing = String.Empty is True, so a never-assigned ddi is normalized to ""
            ' here.
            If ddi = String.Empty Then
                ddi = ""
            End If
            Return ddi
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Function GetHardDiskSerialNumber() As String
            If Not ddl Then
                ' The flag is set before the query, so even an exception leaves the lookup marked
                ' as done.
                ddl = True
                Try
                    Dim ksh As ManagementObjectCollection = dgy(c.bs.czy(2408))
                    ' Three properties are concatenated. GetFirstValue returns "" for any property
                    ' it cannot read, so a missing property just shortens the result.
                    ddk = GetFirstValue(ksh, c.bs.czy(2412)) + GetFirstValue(ksh, c.bs.czy(1144)) + GetFirstValue(ksh, c.bs.czy(2416))
                Catch
                End Try
                If ddk = String.Empty Then
                    ddk = ""
                End If
            End If
            Return ddk
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Function GetAdapterMac() As String
            If Not ddn Then
                Try
                    Dim macAddress As String = dhf()
                    ' An empty dhf result falls through to WMI. If dhf returns Nothing, .Length
                    ' throws, the outer Catch skips the assignment, and ddm keeps its previous
                    ' value.
                    If macAddress.Length = 0 Then
                        macAddress = String.Empty
                        Dim mangt As New ManagementClass(c.bs.czy(2420))
                        Dim msny As ManagementObjectCollection = mangt.GetInstances()
                        For Each teq As ManagementObject In msny
                            If macAddress <> String.Empty Then
                                Exit For
                            End If
                            Try
                                ' Only instances whose Boolean property is True and whose second
                                ' property is non-empty are used. The value is uppercased and has
                                ' the czy(2396) text removed.
                                If teq(c.bs.czy(2424)) IsNot Nothing AndAlso CBool(teq(c.bs.czy(2424))) = True Then
                                    If teq(c.bs.czy(2428)) IsNot Nothing Then
                                        If teq(c.bs.czy(2428)).ToString().Length > 0 Then
                                            macAddress = teq(c.bs.czy(2428)).ToString().ToUpper()
                                            macAddress = macAddress.Replace(c.bs.czy(2396), "")
                                        End If
                                    End If
                                End If
                            Catch
                            End Try
                        Next
                    End If
                    ddm = macAddress
                Catch
                End Try
                ddn = True
            End If
            If ddm = String.Empty Then
                ddm = ""
            End If
            Return ddm

        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Function GetMac() As String

            If Not ddp Then

                Try
                    Dim macLst As New List(Of String)()
                    Dim sea As New ManagementObjectSearcher(c.bs.czy(2432))
                    Dim macFr As String
                    For Each os As ManagementObject In sea.[Get]()
                        ' Addresses from matching WMI entries are collected, and a NIC below can
                        ' only be chosen if its address appears in this list.
                        If os(c.bs.czy(2436)).ToString().Contains(c.bs.czy(2440)) Then
                            macFr = os(c.bs.czy(2444)).ToString().Replace(c.bs.czy(2396), "")
                            macLst.Add(macFr)
                        End If
                    Next

                    Dim lae As String = ""
                    Dim lai As Integer = Integer.MaxValue
                    For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                        If nic.NetworkInterfaceType = NetworkInterfaceType.Ethernet OrElse nic.NetworkInterfaceType = NetworkInterfaceType.FastEthernetFx OrElse nic.NetworkInterfaceType = NetworkInterfaceType.FastEthernetT Then
                            If nic.Supports(NetworkInterfaceComponent.IPv4) Then
                                Dim adr As String = nic.GetPhysicalAddress().ToString
                                ' PhysicalAddress.ToString() gives contiguous uppercase hex, so a
                                ' list entry must match that form exactly.
                                If macLst.Contains(adr) Then
                                    Dim inetProps As IPv4InterfaceProperties = nic.GetIPProperties().GetIPv4Properties
                                    ' Among matching wired IPv4 adapters, the one with the lowest
                                    ' IPv4 interface index wins. Example: with indexes 12 and 7,
                                    ' lai ends at 7 and lae is that adapter's address.
                                    If inetProps IsNot Nothing AndAlso inetProps.Index < lai Then
                                        lai = inetProps.Index
                                        lae = adr
                                    End If
                                End If
                            End If
                        End If
                    Next

                    Dim macKs As String = ""
                    If lae.Length > 0 Then
                        ' The hex string is split into pairs joined by the czy(1316) text. A
                        ' 12-digit address gives 6 pairs and 5 separators.
                        For lak As Integer = 0 To lae.Length \ 2 - 1
                            If lak > 0 Then
                                macKs += c.bs.czy(1316)
                            End If
                            macKs += lae.Substring(lak * 2, 2)
                        Next
                        ddo = macKs
                    Else
                        ' With no matching adapter, or when anything above throws, the value from
                        ' GetAdapterMac is used instead.
                        ddo = GetAdapterMac()
                    End If
                Catch
                    ddo = GetAdapterMac()
                End Try
                ddp = True
                If ddo = String.Empty Then
                    ddo = ""
                End If

            End If
            Return ddo
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetVal(ByVal wClass As String, ByVal sKey As String) As String
            Dim xr = ""
            Try
                Dim mangt As New ManagementClass(wClass)
                Dim msny As ManagementObjectCollection = mangt.GetInstances()
                For Each os As ManagementObject In msny
                    If xr = "" Then
                        Try
                            ' A null property makes ToString throw. The Catch resets xr and the
                            ' loop moves to the next instance, so the first instance with a
                            ' readable value wins.
                            xr = os(sKey).ToString()
                            Exit For
                        Catch
                            xr = ""
                        End Try
                    End If
                Next
            Catch
                xr = ""
            End Try
            Return xr
        End Function

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function GetFirstValue(ByVal objects As ManagementObjectCollection, ByVal wKey As String) As String
            Dim wVal = ""
            Try
                ' Each call enumerates the collection again. GetHardDiskSerialNumber calls this
                ' three times on the same collection.
                For Each xy As ManagementObject In objects
                    If wVal = "" Then
                        Try
                            wVal = xy(wKey).ToString()
                            Exit For
                        Catch
                            wVal = ""
                        End Try
                    End If
                Next
            Catch
                wVal = ""
            End Try
            Return wVal
        End Function

    End Class

End Namespace
