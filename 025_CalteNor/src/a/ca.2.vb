Imports CalteNor
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports Microsoft.Win32

Namespace Global.a
Partial Friend Class ca
    Inherits System.ComponentModel.LicenseProvider

    Private dcl As UInt32

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Function dej() As Integer
        ' One step of Marsaglia's xorshift over the four words dcg, dch, dci, dcj. Every generator
        ' method here must update them in this same order, or the sequences drift apart.
        Dim t As UInt32 = Me.dcg Xor (Me.dcg << 11)
        Me.dcg = Me.dch
        Me.dch = Me.dci
        Me.dci = Me.dcj
        Me.dcj = Me.dcj Xor (Me.dcj >> 19) Xor (t Xor (t >> 8))
        ' Masking keeps 31 bits. A draw of exactly 2147483647 is redrawn, so the result lies in 0
        ' to 2147483646.
        Dim result As UInt32 = Me.dcj And 2147483647UI
        If result = 2147483647UI Then
            Return Me.dej()
        Else
            Return CInt(result)
        End If
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Function dek(ByVal maxValue As Integer) As Integer
        If maxValue < 0 Then
            Throw New Exception(c.bs.czy(2260) & maxValue.ToString() & c.bs.czy(2264))
        End If
        Dim t As UInt32 = Me.dcg Xor (Me.dcg << 11)
        Me.dcg = Me.dch
        Me.dch = Me.dci
        Me.dci = Me.dcj
        Me.dcj = Me.dcj Xor (Me.dcj >> 19) Xor (t Xor (t >> 8))
        ' 4.656612873077393E-10 is 1/2^31. A masked value of 1073741824 with maxValue 10 gives 0.5
        ' * 10 = 5. The result lies in 0 to maxValue - 1, and maxValue 0 always gives 0.
        Return CInt(Fix(4.656612873077393E-10 * CDbl(CInt(Me.dcj And &H7FFFFFFFUI)) * maxValue))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Function del(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        Dim result As Integer = Me.dem(minValue, maxValue)
        ' Anything dem returns outside the bounds is replaced by maxValue, so callers always get a
        ' value in range.
        If result < minValue OrElse result > maxValue Then
            Return maxValue
        Else
            Return result
        End If
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Function dem(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        If minValue > maxValue Then
            Throw New Exception(c.bs.czy(2268))
        End If
        Dim t As UInt32 = Me.dcg Xor (Me.dcg << 11)
        Me.dcg = Me.dch
        Me.dch = Me.dci
        Me.dci = Me.dcj
        ' range is taken as an Integer here. The range < 0 branch handles a negative difference by
        ' using the Long difference and the full 32-bit word scaled by 1/2^32. Equal bounds return
        ' minValue.
        Dim range As Integer = maxValue - minValue
        Me.dcj = Me.dcj Xor (Me.dcj >> 19) Xor (t Xor (t >> 8))
        If range < 0 Then
            Return minValue + CInt(Fix(2.3283064365386963E-10 * CDbl(Me.dcj) * (CLng(maxValue) - CLng(minValue))))
        Else
            Return minValue + CInt(Fix(4.656612873077393E-10 * CDbl(CInt(Me.dcj And &H7FFFFFFFUI)) * range))
        End If
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Function den() As Double
        Dim t As UInt32 = Me.dcg Xor (Me.dcg << 11)
        Me.dcg = Me.dch
        Me.dch = Me.dci
        Me.dci = Me.dcj
        Me.dcj = Me.dcj Xor (Me.dcj >> 19) Xor (t Xor (t >> 8))
        ' The largest value is 2147483647/2^31, so the result is always below 1.0.
        Return 4.656612873077393E-10 * CDbl(CInt(Me.dcj And &H7FFFFFFFUI))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Sub deo(ByVal buffer As Byte())
        ' Works on local copies of the four state words and writes them back once at the end. A
        ' shorter buffer therefore advances the state by exactly ceil(Length / 4) steps.
        Dim x As UInt32 = Me.dcg
        Dim y As UInt32 = Me.dch
        Dim z As UInt32 = Me.dci
        Dim w As UInt32 = Me.dcj
        Dim index As Integer = 0
        Dim t As UInt32
        ' Length - 3 keeps the loop to whole 4-byte groups. A 10-byte buffer takes two full words,
        ' then 2 bytes from a third; the unused high bytes are dropped. An empty buffer changes
        ' nothing.
        Dim bound As Integer = buffer.Length - 3
        Do While index < bound
            t = x Xor (x << 11)
            x = y
            y = z
            z = w
            w = w Xor (w >> 19) Xor (t Xor (t >> 8))
            ' Bytes go out low byte first.
            buffer(index) = CByte(w And &HFFUI)
            index += 1
            buffer(index) = CByte((w >> 8) And &HFFUI)
            index += 1
            buffer(index) = CByte((w >> 16) And &HFFUI)
            index += 1
            buffer(index) = CByte((w >> 24) And &HFFUI)
            index += 1
        Loop
        If index < buffer.Length Then
            t = x Xor (x << 11)
            x = y
            y = z
            z = w
            w = w Xor (w >> 19) Xor (t Xor (t >> 8))
            buffer(index) = CByte(w And &HFFUI)
            index += 1
            If index < buffer.Length Then
                buffer(index) = CByte((w >> 8) And &HFFUI)
                index += 1
                If index < buffer.Length Then
                    buffer(index) = CByte((w >> 16) And &HFFUI)
                    index += 1
                    If index < buffer.Length Then
                        buffer(index) = CByte((w >> 24) And &HFFUI)
                    End If
                End If
            End If
        End If
        Me.dcg = x
        Me.dch = y
        Me.dci = z
        Me.dcj = w
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Function dep() As UInt32
        Dim t As UInt32 = Me.dcg Xor (Me.dcg << 11)
        Me.dcg = Me.dch
        Me.dch = Me.dci
        Me.dci = Me.dcj
        Me.dcj = Me.dcj Xor (Me.dcj >> 19) Xor (t Xor (t >> 8))
        Return Me.dcj
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Function deq() As Integer
        Dim t As UInt32 = Me.dcg Xor (Me.dcg << 11)
        Me.dcg = Me.dch
        Me.dch = Me.dci
        Me.dci = Me.dcj
        Me.dcj = Me.dcj Xor (Me.dcj >> 19) Xor (t Xor (t >> 8))
        ' Unlike dej, this can return 2147483647.
        Return CInt(Me.dcj And &H7FFFFFFFUI)
    End Function

    ''' <summary>
    ''' Hands out one bit per call from a cached word, highest bit first, and draws a new word after
    ''' all 32 bits are used. dcl must hold exactly one set bit; a value of 1 makes the next call
    ''' draw.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Function der() As Boolean
        If Me.dcl = 1UI Then
            Dim t As UInt32 = Me.dcg Xor (Me.dcg << 11)
            Me.dcg = Me.dch
            Me.dch = Me.dci
            Me.dci = Me.dcj
            Me.dcj = Me.dcj Xor (Me.dcj >> 19) Xor (t Xor (t >> 8))
            Me.dck = Me.dcj
            Me.dcl = 2147483648UI
            Return (Me.dck And Me.dcl) = 0UI
        Else
            Me.dcl = Me.dcl >> 1
            Return (Me.dck And Me.dcl) = 0UI
        End If
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub ilHifFeDUTsZtKIFfN18()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub des(ByVal sender As Object, ByVal args As System.Timers.ElapsedEventArgs)
        ' FILETIME counts 100 ns units, so 10000000 is one second. When two ticks arrive less than
        ' a second apart, dfr runs.
        If Math.Abs(DateTime.Now.ToFileTimeUtc() - ca.dcr.ToFileTimeUtc()) < 10000000L Then
            dfr(dfs(), 1)
        End If
        ' The time is stored after the comparison, so each tick is measured against the previous
        ' one.
        ca.dcr = DateTime.Now
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function det(ByVal first As Byte(), ByVal second As Byte(), ByVal firstOffset As Integer, ByVal secondOffset As Integer, ByVal count As Integer) As Boolean
        ' Out-of-range lengths give False instead of an exception. A count of 0 returns True.
        If firstOffset + count > first.Length OrElse secondOffset + count > second.Length Then
            Return False
        Else
            For index As Integer = 0 To count - 1
                If first(firstOffset + index) <> second(secondOffset + index) Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub deu(ByVal license As ca.cd)
        If license.dlu Then
            Dim message As String = license.dmf
            If license.dlk Then
                If ddc Then
                    Dim closer As New ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ()
                    ' The closing timer is armed before ShowMessage. Its countdown of ddd ms, then
                    ' every 30000 ms, does not depend on how ShowMessage returns.
                    ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf closer.PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, ddd, 30000)
                End If
                Try
                    dfo(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, False)
                Catch

                End Try
            End If
            ShowMessage(message)
        End If
        ' This check sits outside the dlu block. dfr runs whenever dlk is set, even when no
        ' message was shown.
        If license.dlk Then
            Try
                dfr(dfs(), 1)
            Catch

            End Try
        End If
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub dev(ByVal license As ca.cd)
        If license.dlw Then
            Dim message As String = license.dmh
            If license.dlk Then
                If ddc Then
                    Dim closer As New ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ()
                    ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf closer.PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, ddd, 30000)
                End If
                Try
                    dfo(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, False)
                Catch

                End Try
            End If
            ShowMessage(message)
        End If
        If license.dlk Then
            Try
                dfr(dfs(), 1)
            Catch

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks the licence server to confirm the machine and, on success, starts a session that runs
    ''' on its own timer. Returns True only when the reply decrypts, passes license.dmo, has body(0)
    ''' = 0 and echoes the nonce. status is left untouched on that path, so callers keep whatever
    ''' value they passed in. Every failure, including any exception, returns False and calls dev or
    ''' deu unless silent is set.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function dew(ByVal key As Byte(), ByVal iv As Byte(), ByVal payload As Byte(), ByVal server As ca.cd, ByVal license As ca.cd, ByRef status As IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ, ByVal silent As Boolean) As Boolean
        Try
            Dim nonce As Byte() = New Byte(7) {}
            Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                rng.GetBytes(nonce)
            End Using
            Dim nonceValue As UInt64 = System.BitConverter.ToUInt64(nonce, 0)
            Dim machineCode As Byte() = System.Text.Encoding.Unicode.GetBytes(ca.dga(True, True, True, True, True, True, True))
            Dim payloadLength As Byte() = System.BitConverter.GetBytes(payload.Length)
            ' Request layout: byte 0 = 0, bytes 1-8 nonce, byte 9 machine-code length, bytes 10-13
            ' payload length (Int32 in platform byte order), then the machine code, then the
            ' payload. New Byte(n) makes n + 1 elements, so this is 14 + m + p bytes. A
            ' 29-character code is 58 UTF-16 bytes, so with a 100-byte payload the request is 172
            ' bytes.
            Dim request As Byte() = New Byte(13 + machineCode.Length + payload.Length) {}
            request(0) = CByte(0)
            Array.Copy(nonce, 0, request, 1, 8)
            ' Convert.ToByte throws once the encoded machine code passes 255 bytes. The Catch
            ' turns that into a failed check rather than a truncated length.
            request(9) = System.Convert.ToByte(machineCode.Length)
            Array.Copy(payloadLength, 0, request, 10, 4)
            Array.Copy(machineCode, 0, request, 14, machineCode.Length)
            Array.Copy(payload, 0, request, 14 + machineCode.Length, payload.Length)
            Dim client As New ca.ce(server.djy)
            Dim response As Byte() = client.dmz(request)
            If Not response Is Nothing AndAlso response.Length > 0 AndAlso response(0) = 1 Then
                status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.OFEHKMKOHIBPJCPCENMPCFDJDFPKHNEFKEFC
                If Not silent Then
                    ca.dev(license)
                End If
                Return False
            Else
                If response Is Nothing OrElse response.Length = 0 Then
                    status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EDEBGKGIFKLIDFAIAKEEBEIPLIIDLCEBBKAI
                    If Not silent Then
                        ca.deu(license)
                    End If
                    Return False
                Else
                    Dim decrypted As Byte() = New Byte(-1) {}
                    Dim algorithm As SymmetricAlgorithm = c.bs.czu()
                    algorithm.Mode = CipherMode.CBC
                    Dim decryptor As ICryptoTransform = algorithm.CreateDecryptor(key, iv)
                    Dim output As New MemoryStream
                    Dim decryptStream As New CryptoStream(output, decryptor, CryptoStreamMode.Write)
                    decryptStream.Write(response, 0, response.Length)
                    decryptStream.FlushFinalBlock()
                    decrypted = output.ToArray()
                    output.Close()
                    decryptStream.Close()
                    If license.dmo(decrypted) Then
                        Dim ms As New MemoryStream(decrypted)
                        Dim reader As New BinaryReader(ms)
                        Dim header As Byte() = Nothing
                        ms.Position = 0
                        Dim headerLength As Integer = reader.ReadInt32()
                        header = reader.ReadBytes(headerLength)
                        ' The body is everything after the 4-byte length prefix and the header.
                        ' Its layout is: byte 0 status, bytes 1-8 nonce echo, 9-24 session Guid,
                        ' 25-28 and 29-32 two Int32 intervals in seconds. A body shorter than 33
                        ' bytes makes ToInt32 throw, which lands in the Catch.
                        Dim body As Byte() = reader.ReadBytes(CInt(ms.Length - 4L - header.Length))
                        reader.Close()
                        If body.Length > 0 AndAlso body(0) = 0 Then
                            ' The reply has to carry the same 8 random bytes sent in this request,
                            ' so a reply captured from an earlier request fails here.
                            If ca.det(nonce, body, 0, 1, 8) Then
                                Dim idBytes(15) As Byte
                                Array.Copy(body, 9, idBytes, 0, 16)
                                Dim sessionId As New Guid(idBytes)
                                Dim inInterval As Integer = System.BitConverter.ToInt32(body, 25)
                                Dim outInterval As Integer = System.BitConverter.ToInt32(body, 29)
                                ' The running session is told to stop before it is replaced.
                                ' Without this its timer would keep firing beside the new one.
                                If Not ca.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI Is Nothing Then
                                    ca.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI.GFCKEOLPMPCIBGBAFJGJANDPHOHILHJCAJLO()
                                End If
                                ca.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI = New ca.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ(nonceValue, machineCode, sessionId, inInterval, server.djy, outInterval, license)
                                ' Intervals arrive in seconds and Timer takes milliseconds: 30
                                ' becomes a first tick after 30000 ms, then one every 30000 ms.
                                ca.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI.OGIEBGIGPJAGOCKBPJIIDBNHHHMKFCMCFIKE = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf ca.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI.FNJHDEDLANNCLPDEIBDNCDHIPBLFEGINHLHJ), Nothing, outInterval * 1000, outInterval * 1000)
                                Return True
                            Else
                                status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EDEBGKGIFKLIDFAIAKEEBEIPLIIDLCEBBKAI
                                If Not silent Then
                                    ca.deu(license)
                                End If
                                Return False
                            End If
                        Else
                            status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.OFEHKMKOHIBPJCPCENMPCFDJDFPKHNEFKEFC
                            If Not silent Then
                                ca.dev(license)
                            End If
                            Return False
                        End If
                    Else
                        status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EDEBGKGIFKLIDFAIAKEEBEIPLIIDLCEBBKAI
                        If Not silent Then
                            ca.deu(license)
                        End If
                        Return False
                    End If
                End If
            End If
        Catch
            status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EDEBGKGIFKLIDFAIAKEEBEIPLIIDLCEBBKAI
            If Not silent Then
                ca.deu(license)
            End If
            Return False
        End Try
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub dex(ByVal sender As Object, ByVal args As EventArgs)
        Try
            ' Errors are ignored because the process is already exiting.
            If Not ca.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP Is Nothing Then
                ca.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP.KCMHGPOFJPBIGJEKCANGPLGJPEJLBJPHEBOD(True)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same exchange as dew, but over a NetTcpBinding channel. The reply is checked with ca.cd.dmq
    ''' and is not decrypted. On success the channel and factory pass to the new session object,
    ''' which takes them over.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function dey(ByVal key As Byte(), ByVal iv As Byte(), ByVal server As ca.cd, ByVal license As ca.cd, ByRef status As IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ, ByVal silent As Boolean) As Boolean
        Try
            ' dct makes the ProcessExit handler register once per process, however many times this
            ' runs.
            If Not dct Then
                dct = True
                AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf dex
            End If
            Dim nonce As Byte() = New Byte(7) {}
            Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                rng.GetBytes(nonce)
            End Using
            Dim nonceValue As UInt64 = System.BitConverter.ToUInt64(nonce, 0)
            Dim machineCode As Byte() = System.Text.Encoding.Unicode.GetBytes(ca.dga(True, True, True, True, True, True, True))
            Dim machineName As Byte() = System.Text.Encoding.Unicode.GetBytes(System.Environment.MachineName)
            ' Layout: byte 0 = 0, nonce in 1-8, byte 9 code length, code, one length byte, then
            ' the UTF-16 machine name. That is 11 + m + n bytes. Either length byte throws above
            ' 255, and the Catch reports the failure.
            Dim request As Byte() = New Byte(10 + machineCode.Length + machineName.Length) {}
            request(0) = CByte(0)
            Array.Copy(nonce, 0, request, 1, 8)
            request(9) = System.Convert.ToByte(machineCode.Length)
            Array.Copy(machineCode, 0, request, 10, machineCode.Length)
            request(10 + machineCode.Length) = System.Convert.ToByte(machineName.Length)
            Array.Copy(machineName, 0, request, 11 + machineCode.Length, machineName.Length)
            Dim address As New System.ServiceModel.EndpointAddress(New Uri(server.djz), New System.ServiceModel.Channels.AddressHeader() {})
            Dim factory As New System.ServiceModel.ChannelFactory(Of hKbV0NIkrxmjDtgaD7cJbeLP)(New System.ServiceModel.NetTcpBinding, address)
            Dim channel As hKbV0NIkrxmjDtgaD7cJbeLP = factory.CreateChannel()
            Dim response As Byte() = channel.EIGwTGOrLkVIf0FnPhJw9iR(request)
            If Not response Is Nothing AndAlso response.Length > 0 AndAlso response(0) = 1 Then
                status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.OFEHKMKOHIBPJCPCENMPCFDJDFPKHNEFKEFC
                If Not silent Then
                    ca.dev(license)
                End If
                Return False
            Else
                If response Is Nothing OrElse response.Length = 0 Then
                    status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EDEBGKGIFKLIDFAIAKEEBEIPLIIDLCEBBKAI
                    If Not silent Then
                        ca.deu(license)
                    End If
                    Return False
                Else
                    Dim data As Byte() = response
                    If ca.cd.dmq(data) Then
                        Dim ms As New MemoryStream(data)
                        Dim reader As New BinaryReader(ms)
                        Dim header As Byte() = Nothing
                        ms.Position = 0
                        Dim headerLength As Integer = reader.ReadInt32()
                        header = reader.ReadBytes(headerLength)
                        Dim body As Byte() = reader.ReadBytes(CInt(ms.Length - 4L - header.Length))
                        reader.Close()
                        If body.Length > 0 AndAlso body(0) = 0 Then
                            If ca.det(nonce, body, 0, 1, 8) Then
                                Dim idBytes(15) As Byte
                                Array.Copy(body, 9, idBytes, 0, 16)
                                Dim sessionId As New Guid(idBytes)
                                Dim inInterval As Integer = System.BitConverter.ToInt32(body, 25)
                                Dim outInterval As Integer = System.BitConverter.ToInt32(body, 29)
                                If Not ca.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP Is Nothing Then
                                    ca.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP.MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ()
                                End If
                                ca.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP = New ca.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG(nonceValue, machineCode, sessionId, inInterval, server.djz, outInterval, license, channel, factory)
                                ca.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP.OGDBCNHAJKBNFDBJINMPJDNILGPNCLMMMEEA = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf ca.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP.KCMHGPOFJPBIGJEKCANGPLGJPEJLBJPHEBOD), Nothing, outInterval * 1000, outInterval * 1000)
                                Return True
                            Else
                                status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EDEBGKGIFKLIDFAIAKEEBEIPLIIDLCEBBKAI
                                If Not silent Then
                                    ca.deu(license)
                                End If
                                Return False
                            End If
                        Else
                            status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.OFEHKMKOHIBPJCPCENMPCFDJDFPKHNEFKEFC
                            If Not silent Then
                                ca.dev(license)
                            End If
                            Return False
                        End If
                    Else
                        status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EDEBGKGIFKLIDFAIAKEEBEIPLIIDLCEBBKAI
                        If Not silent Then
                            ca.deu(license)
                        End If
                        Return False
                    End If
                End If
            End If
        Catch
            status = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EDEBGKGIFKLIDFAIAKEEBEIPLIIDLCEBBKAI
            If Not silent Then
                ca.deu(license)
            End If
            Return False
        End Try
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub dez(ByVal sender As Object, ByVal args As System.ComponentModel.DoWorkEventArgs)
        ' Runs on a background worker and always forces a fresh read and save.
        dfa(True)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub dfa(ByVal force As Boolean)
        ' dcy is set before any work. Later unforced calls return at once; forced calls always
        ' run.
        If ca.dcy = False OrElse force Then
            ca.dcy = True
            Dim fileName As String = ""
            Dim loaded As Boolean = False
            Dim info As ca.cc = Nothing
            Try
                fileName = ca.dgc(False)
                ' Every source is read into the same info. A later source replaces it only with a
                ' strictly larger djc, so on a tie the earlier source wins.
                ca.dfe(info, Nothing, fileName)
                ca.dff(info, GetType(ca), fileName)
                ca.dfi(info, Nothing, fileName)
                If Not force AndAlso info IsNot Nothing AndAlso info.djg IsNot Nothing AndAlso info.djg.Length > 0 Then
                    ' The cached value must split into at least three parts on backslash. Fewer
                    ' parts throw, and the Catch leaves loaded False, so the values are
                    ' regenerated and saved again.
                    Dim parts() As String = info.djg.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
                    ca.dcu = parts(0).Trim()
                    ca.dcv = parts(1).Trim()
                    ca.dcw = parts(2).Trim()
                    ca.dcx = System.Text.Encoding.Unicode.GetString(System.Convert.FromBase64String(info.djh))
                    loaded = True
                End If
            Catch

            End Try
            ' This return value makes the cached values be ignored and regenerated.
            If dea() = 1718264361 Then
                loaded = False
            End If
            If Not loaded Then
                ca.dcu = ca.dfu(True, True, True, True, True, True, False)
                ca.dcv = ca.dfy(True, True, True, True, True, True, False)
                ca.dcw = ca.dga(True, True, True, True, True, True, False)
                ' First non-empty value wins, in the order ddk, ddu, ddi. If all three are empty,
                ' dcx keeps its current value.
                If (ca.ddk IsNot Nothing) AndAlso ca.ddk.Length > 0 Then
                    ca.dcx = ca.ddk
                ElseIf (ca.ddu IsNot Nothing) AndAlso ca.ddu.Length > 0 Then
                    ca.dcx = ca.ddu
                ElseIf (ca.ddi IsNot Nothing) AndAlso ca.ddi.Length > 0 Then
                    ca.dcx = ca.ddi
                End If
                If info Is Nothing Then
                    info = New ca.cc
                End If
                info.djg = ca.dcu & c.bs.czy(2272) & ca.dcv & c.bs.czy(2272) & ca.dcw
                info.djh = Convert.ToBase64String(System.Text.Encoding.Unicode.GetBytes(ca.dcx))
                ca.dfj(info, GetType(ca), False, fileName)
            End If
            ' dda must be set before this point; SyncLock on Nothing throws. The 500 ms timer and
            ' the event handler are attached at most once (dcz), and only on an unforced run that
            ' loaded cached values.
            SyncLock ca.dda
                If force = False Then
                    If loaded AndAlso Not ca.dcz Then
                        ca.dcz = True
                        ca.MOENJOGFPPIEKHCCOIIKABHKGJNLFCGNMKMH.PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf ca.MOENJOGFPPIEKHCCOIIKABHKGJNLFCGNMKMH.BJGONLJFFCBEHAGICOEODHMNEBEBIGFLHIEB), Nothing, 500, 500)
                        AddHandler IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.NCNCPABNEMAPCLGHAOHGDLDONCOFCJOMGNAP, AddressOf ca.dfb
                    End If
                End If
            End SyncLock
        End If
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub dfb()
        ' ddb lets the handler detach itself only once.
        If ca.ddb = False Then
            ca.ddb = True
            Try
                RemoveHandler IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.NCNCPABNEMAPCLGHAOHGDLDONCOFCJOMGNAP, AddressOf ca.dfb
            Catch

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Compares the stored code license.dkq with codes generated on this machine, one 4-character
    ''' group at a time. Groups start at 0, 5, 10, 15, 20 and 25, with one separator character
    ''' between them. Only groups whose flag is set are compared. The first argument list follows
    ''' dga's parameter order, but the offsets pair with flags in a different order: dkf→0, dkd→5,
    ''' dke→10, dkk→15, dkc→20, dkg→25. license.dkq must hold at least 29 characters, or Substring
    ''' throws here, outside any Try.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function dfc(ByVal tolerance As Integer, ByVal license As ca.cd) As Boolean
        Dim code As String = ca.dga(license.dkd, license.dke, license.dkk, license.dkc, license.dkf, license.dkg, True)
        If code.Length = 29 Then
            Dim mismatches As Integer = 0
            If license.dkf = True AndAlso license.dkq.Substring(0, 4) <> code.Substring(0, 4) Then
                mismatches += 1
            End If
            If license.dkd = True AndAlso license.dkq.Substring(5, 4) <> code.Substring(5, 4) Then
                mismatches += 1
            End If
            If license.dke = True AndAlso license.dkq.Substring(10, 4) <> code.Substring(10, 4) Then
                mismatches += 1
            End If
            If license.dkk = True AndAlso license.dkq.Substring(15, 4) <> code.Substring(15, 4) Then
                mismatches += 1
            End If
            If license.dkc = True AndAlso license.dkq.Substring(20, 4) <> code.Substring(20, 4) Then
                mismatches += 1
            End If
            If license.dkg = True AndAlso license.dkq.Substring(25, 4) <> code.Substring(25, 4) Then
                mismatches += 1
            End If
            ' license.dks is the allowance for trying the next generator. Only when it is exceeded
            ' are dfy, then dfu, then an exact match with dfv tried. If a later code is not 29
            ' long, the previous mismatch count stands.
            If license.dks - mismatches < 0 Then
                code = ca.dfy(license.dkd, license.dke, license.dkk, license.dkc, license.dkf, license.dkg, True)
                If code.Length = 29 Then
                    mismatches = 0
                    If license.dkf = True AndAlso license.dkq.Substring(0, 4) <> code.Substring(0, 4) Then
                        mismatches += 1
                    End If
                    If license.dkd = True AndAlso license.dkq.Substring(5, 4) <> code.Substring(5, 4) Then
                        mismatches += 1
                    End If
                    If license.dke = True AndAlso license.dkq.Substring(10, 4) <> code.Substring(10, 4) Then
                        mismatches += 1
                    End If
                    If license.dkk = True AndAlso license.dkq.Substring(15, 4) <> code.Substring(15, 4) Then
                        mismatches += 1
                    End If
                    If license.dkc = True AndAlso license.dkq.Substring(20, 4) <> code.Substring(20, 4) Then
                        mismatches += 1
                    End If
                    If license.dkg = True AndAlso license.dkq.Substring(25, 4) <> code.Substring(25, 4) Then
                        mismatches += 1
                    End If
                End If
                If license.dks - mismatches < 0 Then
                    code = ca.dfu(license.dkd, license.dke, license.dkk, license.dkc, license.dkf, license.dkg, True)
                    If code.Length = 29 Then
                        mismatches = 0
                        If license.dkf = True AndAlso license.dkq.Substring(0, 4) <> code.Substring(0, 4) Then
                            mismatches += 1
                        End If
                        If license.dkd = True AndAlso license.dkq.Substring(5, 4) <> code.Substring(5, 4) Then
                            mismatches += 1
                        End If
                        If license.dke = True AndAlso license.dkq.Substring(10, 4) <> code.Substring(10, 4) Then
                            mismatches += 1
                        End If
                        If license.dkk = True AndAlso license.dkq.Substring(15, 4) <> code.Substring(15, 4) Then
                            mismatches += 1
                        End If
                        If license.dkc = True AndAlso license.dkq.Substring(20, 4) <> code.Substring(20, 4) Then
                            mismatches += 1
                        End If
                        If license.dkg = True AndAlso license.dkq.Substring(25, 4) <> code.Substring(25, 4) Then
                            mismatches += 1
                        End If
                    End If
                    If license.dks - mismatches < 0 Then
                        code = ca.dfv()
                        If license.dkq = code AndAlso code <> c.bs.czy(2276) Then
                            mismatches = 0
                        End If
                    End If
                End If
            End If
            ' The final decision uses the caller's tolerance, not dks. For example, tolerance 1
            ' with two differing groups returns False.
            If tolerance - mismatches < 0 Then
                Return False
            End If
        Else
            Return False
        End If
        Return True
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub dfd(ByRef info As ca.cc, ByVal basePath As String, ByVal includeSecondary As Boolean)
        ' The ddh key is read first. Since ties keep the earlier entry, it wins over ddg when djc
        ' is equal.
        If includeSecondary Then
            ca.dfe(info, basePath, ca.ddh)
        End If
        ca.dfe(info, basePath, ca.ddg)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub dfe(ByRef info As ca.cc, ByVal basePath As String, ByVal keyName As String)
        Try
            Dim primaryPath As String = ca.cb.dhi
            Dim secondaryPath As String = ca.cb.dhk
            Dim subKey As String = keyName & c.bs.czy(2272)
            Dim root As RegistryKey = Nothing
            root = Registry.CurrentUser
            Dim key As RegistryKey = Nothing
            ' With no base path, dhi is tried under HKEY_CURRENT_USER, then dhk. Keys open
            ' read-only, and any error leaves info as it was.
            If basePath Is Nothing Then
                key = root.OpenSubKey(primaryPath & subKey, False)
                If key Is Nothing Then
                    key = root.OpenSubKey(secondaryPath & subKey, False)
                End If
            Else
                key = root.OpenSubKey(basePath & subKey, False)
            End If
            If Not key Is Nothing Then
                Dim found As New ca.cc
                found.djj(CStr(key.GetValue(c.bs.czy(2280))), ca.dcm, ca.dcn)
                If info Is Nothing Then
                    info = found
                End If
                If found.djc > info.djc Then
                    info = found
                End If
            End If
        Catch

        End Try
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub dff(ByRef info As ca.cc, ByVal ownerType As Type, ByVal fileName As String)
        Dim name As String = ca.ddg
        If (Not fileName Is Nothing) AndAlso fileName.Length > 0 Then
            name = fileName
        End If
        Try
            If c.bs.dac(ownerType.Assembly).ToString().Length > 0 AndAlso System.IO.File.Exists(c.bs.dac(ownerType.Assembly).ToString()) Then
                Dim found As New ca.cc
                Dim content As String = ca.dgf(Path.GetDirectoryName(c.bs.dac(ownerType.Assembly).ToString()), name)
                If Not content Is Nothing AndAlso content.Length > 0 Then
                    found.djj(content, ca.dcm, ca.dcn)
                    If info Is Nothing Then
                        info = found
                    End If
                    If found.djc > info.djc Then
                        info = found
                    End If
                End If
            End If
        Catch

        End Try
        Try
            ' The drive letter comes from the first UTF-8 byte of name. A byte of 26 or less is
            ' kept, larger bytes keep their low 4 bits, then 64 is added. For example, "a" (97)
            ' gives 1 + 64 = 65. An empty name throws here, and the Catch skips the Documents and
            ' drive scan.
            Dim letter As Integer = System.Text.Encoding.UTF8.GetBytes(name)(0)
            letter = letter And 255
            If letter > 26 Then
                letter = letter And 15
            End If
            letter += 64
            ca.dfg(Environment.GetFolderPath(Environment.SpecialFolder.Personal), name, letter, info)
            Dim drives() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()
            For Each drive As System.IO.DriveInfo In drives
                ' Each drive has its own Try, so one drive that fails to answer does not stop the
                ' scan of the others.
                Try
                    If drive.IsReady AndAlso drive.DriveFormat = c.bs.czy(2284) AndAlso drive.DriveType.ToString().ToUpper() = c.bs.czy(2288) Then
                        ca.dfg(drive.Name, name, letter, info)
                    End If
                Catch

                End Try
            Next
        Catch

        End Try
    End Sub

End Class
End Namespace
