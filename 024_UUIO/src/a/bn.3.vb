Namespace a
Partial Friend Class bn
    Inherits System.ComponentModel.LicenseProvider

    ''' <summary>
    ''' Optional prefix that awx and awy put in front of the text before it is encrypted, but only
    ''' when it is non-empty.
    ''' </summary>
    Friend Shared atj As String
    ''' <summary>
    ''' Set once axn has run its lookup, whether or not the lookup succeeded, so later calls return
    ''' the cached aud without querying again.
    ''' </summary>
    Private Shared aue As Boolean
    ''' <summary>
    ''' Set by axo before its lookup starts, so a failed lookup is not retried and auf is returned
    ''' as-is afterwards.
    ''' </summary>
    Private Shared aug As Boolean
    ''' <summary>
    ''' Cached result of axp; it is only meaningful once aui is True.
    ''' </summary>
    Private Shared auh As String
    Private Shared aui As Boolean
    ''' <summary>
    ''' Cached result of axq; it is only meaningful once auk is True. It holds either the paired
    ''' adapter address or axp's fallback value.
    ''' </summary>
    Private Shared auj As String
    Private Shared auk As Boolean

    ''' <summary>產生數位簽章</summary>
    ''' <param name="c">要加簽的資料</param>
    Friend Shared Function aww(ByVal c As String) As String
        ' A 32-byte key buffer and a 16-byte IV buffer are handed to CreateEncryptor. The output
        ' therefore depends only on the input text and the algorithm returned by aqp.
        Dim encKey() As Byte
        encKey = New Byte(31) {} ' Key placeholder
        Dim aesIV As Byte() = New Byte(15) {} ' IV placeholder

        Dim algorithm As System.Security.Cryptography.SymmetricAlgorithm = d.bg.aqp()
        algorithm.Mode = System.Security.Cryptography.CipherMode.CBC
        Dim cryptor As System.Security.Cryptography.ICryptoTransform = algorithm.CreateEncryptor(encKey, aesIV)
        Dim Buffer() As Byte
        Dim encryptedBuffer() As Byte

        Dim toSignText As String

        toSignText = c

        Dim bufferStream As New System.IO.MemoryStream
        Dim stream As New System.Security.Cryptography.CryptoStream(bufferStream, cryptor, System.Security.Cryptography.CryptoStreamMode.Write)
        ' The text is encoded as UTF-16LE, two bytes per character, before encryption.
        ' FlushFinalBlock pads and writes the last block, so the Base64 result is never empty,
        ' even for an empty input.
        Buffer = System.Text.Encoding.Unicode.GetBytes(toSignText)
        stream.Write(Buffer, 0, Buffer.Length)
        stream.FlushFinalBlock()
        encryptedBuffer = bufferStream.ToArray
        bufferStream.Close()
        stream.Close()
        Return Convert.ToBase64String(encryptedBuffer)
    End Function

    Friend Shared Function awx(ByVal withPrefix As Boolean) As String
        ' Runs awy first so that auc is recomputed before aub is set at the end of this call.
        If withPrefix Then awy()
        Dim c As String = d.bg.aqt(2332)

        If withPrefix Then
            If atj.Length > 0 Then
                c = atj & c
            End If
        End If

        c = aww(c)


        ' Base64 characters are ASCII, so UTF-16LE turns each one into its code byte followed by a
        ' zero byte. The 16 bytes taken here therefore come from the first eight Base64
        ' characters.
        Dim d2 As Byte() = System.Text.Encoding.Unicode.GetBytes(c)
        c = ""
        For i As Integer = 0 To 15
            ' Each of the 16 bytes is formatted with the same format string and appended in order,
            ' then the result is wrapped in a fixed prefix and suffix.
            c &= d2(i).ToString(d.bg.aqt(2316))
        Next
        c = d.bg.aqt(2336) & c & d.bg.aqt(2340)

        ' The inserts run in increasing order, so each index counts the separators already
        ' inserted. With a one-character separator, the groups between separators hold 9, 4, 4 and
        ' 4 characters, followed by the remainder. Changing the order would shift every group.
        c = c.Insert(9, d.bg.aqt(2208))
        c = c.Insert(14, d.bg.aqt(2208))
        c = c.Insert(19, d.bg.aqt(2208))
        c = c.Insert(24, d.bg.aqt(2208))
        If withPrefix Then aub = c
        Return c
    End Function

    ''' <summary>取系統預載序號(為註冊時就固定的序號，不會變動)</summary>
    Friend Shared Function awy() As String
        ' Source order for the base text: ats if it has at least 29 characters; otherwise axo,
        ' then axw, then axn. A later source is tried only when the one before it throws, and ""
        ' is used if all three throw.
        auc = ""
        If ats IsNot Nothing Then
            If ats.Length >= 29 Then
                auc = ats
            End If
        End If

        If auc = "" Then
            Try
                auc = axo()
            Catch
                Try
                    auc = axw()
                Catch
                    Try
                        auc = axn()
                    Catch
                        auc = ""
                    End Try
                End Try
            End Try
        End If

        ' A fixed suffix and the optional atj prefix are added before encryption. From here on,
        ' the steps match awx's formatting exactly, so both produce strings of the same shape.
        auc &= d.bg.aqt(2344)
        If atj.Length > 0 Then
            auc = atj & auc
        End If

        auc = aww(auc)


        Dim d2 As Byte() = System.Text.Encoding.Unicode.GetBytes(auc)
        auc = ""
        For i As Integer = 0 To 15
            auc &= d2(i).ToString(d.bg.aqt(2316))
        Next
        auc = d.bg.aqt(2336) & auc & d.bg.aqt(2340)

        auc = auc.Insert(9, d.bg.aqt(2208))
        auc = auc.Insert(14, d.bg.aqt(2208))
        auc = auc.Insert(19, d.bg.aqt(2208))
        auc = auc.Insert(24, d.bg.aqt(2208))

        Return auc
    End Function

    ''' <summary>寫檔</summary>
    ''' <param name="folder">檔案目錄</param>
    ''' <param name="fileName">檔案名稱</param>
    ''' <param name="content">檔案內容</param>
    Friend Shared Function awz(ByVal folder As String, ByVal fileName As String, ByVal content As String) As UInt32
        ' An exception from axm is reported as 0. Otherwise the caller gets axm's result: the
        ' number of bytes written, or 33 when the write call reports failure.
        Try
            Return axm(content, folder, fileName)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>讀檔</summary>
    ''' <param name="folder">檔案目錄</param>
    ''' <param name="fileName">檔案名稱</param>
    ''' <returns>失敗則傳回空字串</returns>
    Friend Shared Function axa(ByVal folder As String, ByVal fileName As String) As String
        Try
            Return axl(folder, fileName)
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the provider with the requested key size, then loads the key parameters from the XML
    ''' text. A malformed key string makes FromXmlString throw to the caller.
    ''' </summary>
    Friend Shared Function axb(ByVal xmlKey As String, ByVal keySize As Integer) As GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL
        Dim RSAProvider As New GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL(keySize)
        RSAProvider.FromXmlString(xmlKey)
        Return RSAProvider
    End Function
    Friend Shared Function axc(ByVal provider As GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL, ByVal data As Byte(), ByVal signature As Byte()) As Boolean
        ' Passes the data and signature bytes straight to the provider and returns its Boolean
        ' unchanged.
        Return provider.NOHHFAMEKPLFIHHDMABPLMBHOODPEIFLCNCH(data, signature)
    End Function
    Friend Shared Function axd(ByVal filePath As String) As Byte()
        Using FS As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            Dim offset As Integer = 0
            Dim length As Long = FS.Length
            ' Assumed that the file is smaller than Integer.MaxValue (2^31-1),
            ' which is larger than 2 GB.
            Dim total As Integer = CType(length, Integer)
            Dim Buf(total - 1) As Byte
            Dim hasRead As Integer
            Do While total > 0
                ' Assumed that the file might be a name pipe.
                ' Blocked Read, until the number of bytes read is equal to total
                ' or the pipe is closed.
                hasRead = FS.Read(Buf, offset, total)
                offset += hasRead
                total -= hasRead
            Loop
            Return Buf
        End Using
    End Function
    Public Shared Sub axe(ByVal filePath As String, ByVal data As Byte())
        ' FileMode.Create replaces any existing file's contents, and FileShare.Read lets other
        ' readers open the file while it is being written.
        Using FS As New System.IO.FileStream(filePath, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Read)
            FS.Write(data, 0, data.Length)
        End Using
    End Sub
    Private Shared Function axl(ByVal folder As String, ByVal fileName As String) As String
        ' Folder and file name are joined with a fixed separator string. UInt32.MaxValue is
        ' treated as the failure handle, which raises an exception carrying the folder, and axa
        ' turns that into "".
        Dim handle As UInt32 = axh(folder & d.bg.aqt(2348) & fileName,
                                   &H80000000UI,
                                   1UI,
                                   System.IntPtr.Zero,
                                   3UI,  'OPEN_EXISTING
                                   0UI,
                                   System.IntPtr.Zero)

        If handle <> UInt32.MaxValue Then
            ' The buffer is sized from the reported file size, and every byte is decoded as ASCII.
            ' Text that was written through axm therefore round-trips.
            Dim FileSize As UInt32 = axf(handle, System.IntPtr.Zero)
            Dim buf(CLng(FileSize) - 1) As Byte
            Dim _BytesRead As UInt32 = 0
            axg(handle, buf, FileSize, _BytesRead, System.IntPtr.Zero)
            axk(handle)

            Return System.Text.Encoding.ASCII.GetString(buf, 0, buf.Length)
        Else
            Throw New System.Exception(folder)
        End If
    End Function

    Private Shared Function axm(ByVal content As String, ByVal folder As String, ByVal fileName As String) As UInt32
        Dim numWritten As UInt32 = 0
        Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(content)

        ' The content is ASCII-encoded, so any character outside ASCII is written as a substitute
        ' byte. The handle is closed even when the write fails.
        Dim DestFileHandle As UInt32 = axh(folder & d.bg.aqt(2348) & fileName, &H40000000UI, 2UI, System.IntPtr.Zero, 2UI, 0UI, System.IntPtr.Zero)
        Dim success As Boolean =
            axj(DestFileHandle, bytes, CUInt(bytes.Length), numWritten, IntPtr.Zero)
        axk(DestFileHandle)

        If success = False Then
            Return 33
        End If
        Return numWritten
    End Function

    Private Shared Function axn() As String
        If aue = False Then
            Try
                Dim prgm As String
                prgm = String.Empty
                Dim objMOS2 As New Management.ManagementClass(d.bg.aqt(2352))

                Dim objMOC2 As Management.ManagementObjectCollection = objMOS2.GetInstances()
                ' Takes the named property from the first instance where it yields a non-empty
                ' string. An instance whose value is missing or fails to convert is skipped.
                For Each objMO2 As Management.ManagementObject In objMOC2
                    If prgm = String.Empty Then
                        Try

                            prgm = objMO2.Properties.Item(d.bg.aqt(2356)).Value.ToString()
                            If prgm.Length = 0 Then prgm = String.Empty Else Exit For
                        Catch
                        End Try
                    End If
                Next
                aud = prgm
            Catch

            End Try
            aue = True
        End If
        ' In VB, Nothing = String.Empty is True, so this replaces a Nothing cache with "" and
        ' callers never get Nothing.
        If aud = String.Empty Then
            aud = ""
        End If
        Return aud
    End Function

    Private Shared Function axo() As String
        If aug = False Then
            aug = True
            Try
                Dim objMOC As Management.ManagementObjectCollection = axt(d.bg.aqt(2360))
                ' Each axs call walks the collection from the start and reads its property from
                ' the first instance that has it. The three values are concatenated in a fixed
                ' order.
                Dim serial1 As String = axs(objMOC, d.bg.aqt(2364)) & axs(objMOC, d.bg.aqt(2368)) & axs(objMOC, d.bg.aqt(2372))
                auf = serial1
            Catch

            End Try
            If auf = String.Empty Then
                auf = ""
            End If
        End If

        Return auf
    End Function
    Private Shared Function axp() As String
        If aui = False Then
            Try
                Dim serial As String
                ' The aya value is used when it is non-empty; only an empty result triggers the
                ' WMI scan below.
                serial = aya()
                If serial.Length = 0 Then
                    serial = String.Empty
                    Dim objMOS As New Management.ManagementClass(d.bg.aqt(2376))
                    Dim objMOC As Management.ManagementObjectCollection = objMOS.GetInstances()
                    For Each objMO As Management.ManagementObject In objMOC
                        If serial <> String.Empty Then Exit For
                        Try
                            ' An instance qualifies only when the flag property reads True and the
                            ' second property is non-empty. Its value is uppercased with the
                            ' separator string removed, and the loop ends at the first match.
                            If objMO(d.bg.aqt(2380)) IsNot Nothing Then
                                If CBool(objMO(d.bg.aqt(2380))) = True Then
                                    If objMO(d.bg.aqt(2384)) IsNot Nothing Then
                                        If objMO(d.bg.aqt(2384)).ToString.Length > 0 Then

                                            serial = objMO(d.bg.aqt(2384)).ToString.ToUpper
                                            serial = serial.Replace(d.bg.aqt(2348), "")
                                        End If
                                    End If
                                End If
                            End If
                        Catch
                        End Try
                    Next
                End If
                auh = serial
            Catch

            End Try
            aui = True
        End If
        If auh = String.Empty Then
            auh = ""
        End If

        Return auh
    End Function

    Private Shared Function axq() As String
        If auk = False Then
            Try

                Dim macList As New List(Of String)
                Dim searchService As New Management.ManagementObjectSearcher(d.bg.aqt(2388))
                For Each entry As Management.ManagementObject In searchService.Get()
                    ' Builds the list of adapter addresses whose first property contains a fixed
                    ' substring, with separators stripped. This lets the list match
                    ' PhysicalAddress.ToString, which gives hex digits with no separators.
                    If entry(d.bg.aqt(2392)).ToString().Contains(d.bg.aqt(2396)) Then
                        Dim mac As String = entry(d.bg.aqt(2400)).ToString.Replace(d.bg.aqt(2348), "")
                        macList.Add(mac)
                    End If
                Next

                Dim serialCard As String = ""
                Dim lowestIndex As Integer = Integer.MaxValue
                ' Among Ethernet-type adapters that support IPv4 and appear in the list, the one
                ' with the lowest IPv4 interface index wins. Ties keep the adapter seen first.
                For Each card As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                    If card.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Ethernet OrElse
                       card.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.FastEthernetFx OrElse
                       card.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.FastEthernetT Then
                        If card.Supports(Net.NetworkInformation.NetworkInterfaceComponent.IPv4) Then
                            Dim mac As String = card.GetPhysicalAddress().ToString
                            If macList.Contains(mac) Then
                                Dim prop As Net.NetworkInformation.IPv4InterfaceProperties = card.GetIPProperties.GetIPv4Properties
                                If prop IsNot Nothing Then
                                    If prop.Index < lowestIndex Then
                                        lowestIndex = prop.Index
                                        serialCard = mac
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

                Dim serial As String = ""
                If serialCard.Length > 0 Then
                    ' The address is split into two-character pairs joined by the separator. For
                    ' example, "001122334455" has 12 characters, so i runs from 0 to 5 and
                    ' produces six pairs.
                    For i As Integer = 0 To serialCard.Length \ 2 - 1
                        If i > 0 Then serial &= d.bg.aqt(2208)
                        serial &= serialCard.Substring(i * 2, 2)
                    Next
                    auj = serial
                Else
                    ' When no adapter qualifies, or the lookup throws (for example, when a
                    ' property is Nothing), the value falls back to axp.
                    auj = axp()
                End If
            Catch
                auj = axp()
            End Try
            auk = True
            If auj = String.Empty Then
                auj = ""
            End If
        End If

        Return auj
    End Function

    Friend Shared Function axr(ByVal caption As String, ByVal propertyName As String) As String
        Dim xtobject As String = ""
        Try
            Dim objMOS As New Management.ManagementClass(caption)
            Dim objMOC As Management.ManagementObjectCollection = objMOS.GetInstances
            For Each objMO As Management.ManagementObject In objMOC
                If xtobject = "" Then
                    Try
                        ' The loop stops after the first instance whose property converts to a
                        ' string, even if that string is empty. An instance where the conversion
                        ' throws is skipped.
                        xtobject = objMO(propertyName).ToString
                        Exit For
                    Catch
                        xtobject = ""
                    End Try
                End If
            Next
        Catch
            xtobject = ""
        End Try
        Return xtobject
    End Function
    Friend Shared Function axs(ByVal objMOC As Management.ManagementObjectCollection, ByVal propertyName As String) As String
        Dim xtobject As String = ""
        Try
            For Each objMO As Management.ManagementObject In objMOC
                If xtobject = "" Then
                    Try
                        ' Same selection rule as axr, applied to a collection that has already
                        ' been fetched. This lets one query serve several properties, as axo does.
                        xtobject = objMO(propertyName).ToString
                        Exit For
                    Catch
                        xtobject = ""
                    End Try
                End If
            Next
        Catch
            xtobject = ""
        End Try
        Return xtobject
    End Function
    Friend Shared Function axt(ByVal caption As String) As Management.ManagementObjectCollection
        ' This method does not catch exceptions, so a bad class name or query failure propagates
        ' to the caller; axo relies on its own Try for this.
        Dim objMOS As New Management.ManagementClass(caption)
        Dim objMOC As Management.ManagementObjectCollection = objMOS.GetInstances
        Return objMOC
    End Function

End Class
End Namespace
