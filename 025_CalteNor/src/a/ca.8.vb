' Keeps a license session alive on timers and reacts when it lapses. It does this through classes
' nested in the LicenseProvider-derived class ca. Two heartbeat callbacks send a request to a
' license service: opcode byte, 8-byte client id, 8-byte random nonce, 16-byte session Guid, then
' a payload. A reply that passes its checks moves a last-confirmed time forward. Once that time is
' older than the allowed seconds, the callbacks run the expiry steps and stop sending. A separate
' one-shot callback counts activations against a shared threshold and then shows a message and
' calls ca.dfr, sometimes through a delayed second timer.
Imports CalteNor
#Region "Imports"

Imports System.ComponentModel
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.Threading
Imports IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG

#End Region


Namespace Global.a
    Partial Friend Class ca : Inherits LicenseProvider


#Region "Class MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ"

        Partial Private Class MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ

            ''' <summary>
            ''' Timer callback. Either it runs the expiry steps, or it sends one heartbeat through a
            ''' ce client and decrypts the reply. Example: if JPJJDKJFPLJKPAKNHLEOGBLKJPNBOKPMCGAJ
            ''' was set 100 s ago and POBDMGKDNDLAHIEMPGPCNJPACPPJCNBPGDCL is 90, the expiry branch
            ''' runs.
            ''' </summary>
            Friend Sub FNJHDEDLANNCLPDEIBDNCDHIPBLFEGINHLHJ(ByVal state As Object)
                If (DateTime.Now - JPJJDKJFPLJKPAKNHLEOGBLKJPNBOKPMCGAJ).TotalSeconds > POBDMGKDNDLAHIEMPGPCNJPACPPJCNBPGDCL Then
                    ' Which notification call is made depends on the value
                    ' IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM returns. HDD and ExternalAssembly each
                    ' have their own method, and both pass LicenseServer.
                    If HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseServer)
                    End If
                    If HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseServer)
                    End If
                    ' After notifying, these three calls run in this order and the sub exits, so
                    ' no request is sent once the session has lapsed.
                    GFCKEOLPMPCIBGBAFJGJANDPHOHILHJCAJLO()
                    HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.BDKDCLADGMMCCJMKIJNLFCPOAHPNBFEEONJK()
                    JBNFELLCPLCKLHFBDCOADNHFFDOPJNECDBEG(LNDNOKDCOJNGDAMMKGGIBBAJKFPGLDIJELOD)
                    Exit Sub
                End If
                ' Every failure here is swallowed: network errors, a missing client, or bad
                ' padding from FlushFinalBlock. The timestamp then stays unchanged, so repeated
                ' failures lead to the expiry branch on a later tick.
                Try
                    Dim idBytes As Byte() = BitConverter.GetBytes(NHCIAGNPANGAEFDMBFEGJHHIADDBBFCCFOJL)
                    Dim rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                    Dim nonce As Byte() = New Byte(7) {}
                    Call rng.GetBytes(nonce)
                    ' The VB bound is 32 + length, so the array holds 33 + length bytes. Example:
                    ' a 10-byte payload gives 43 bytes, with the payload at indices 33 to 42.
                    Dim request As Byte() = New Byte(32 + IJDFOIDIMJNFJNFHPCEGCLICLABHGAKEOPBM.Length) {}
                    request(0) = 1
                    Array.Copy(idBytes, 0, request, 1, 8)
                    Array.Copy(nonce, 0, request, 9, 8)
                    ' Guid.ToByteArray always yields 16 bytes, which fill indices 17 to 32 between
                    ' the nonce and the payload.
                    Array.Copy(CMHBMGNEKAKMJHIOEJCIFBPDAPKBAHGKBMJA.ToByteArray(), 0, request, 17, 16)
                    Array.Copy(IJDFOIDIMJNFJNFHPCEGCLICLABHGAKEOPBM, 0, request, 33, IJDFOIDIMJNFJNFHPCEGCLICLABHGAKEOPBM.Length)
                    Dim client As New ce(FHFDNFLLEEOIIEKEIGHJBBHJEANNNCLBGBAM)
                    Dim response As Byte() = client.dmz(request)
                    ' Replies shorter than 8 bytes are ignored without decryption and leave the
                    ' timestamp as it was.
                    If response IsNot Nothing AndAlso response.Length >= 8 Then
                        Dim plain As Byte() = New Byte() {}
                        Dim algorithm As SymmetricAlgorithm = c.bs.czu()
                        algorithm.Mode = CipherMode.CBC
                        ' CreateDecryptor takes ca.dcm as the key and ca.dcn as the IV, and the
                        ' mode is forced to CBC before the transform is built.
                        Dim decryptor As ICryptoTransform = algorithm.CreateDecryptor(ca.dcm, ca.dcn)
                        Dim buffer As New IO.MemoryStream()
                        Dim cryptoStream As New CryptoStream(buffer, decryptor, CryptoStreamMode.Write)
                        cryptoStream.Write(response, 0, response.Length)
                        cryptoStream.FlushFinalBlock()
                        plain = buffer.ToArray()
                        buffer.Close()
                        cryptoStream.Close()
                        ' The time is refreshed only when the decrypted reply is exactly 8 bytes
                        ' and ca.det returns True for it against the nonce just sent. A replayed
                        ' reply carries an old nonce.
                        If plain IsNot Nothing AndAlso plain.Length = 8 AndAlso ca.det(plain, nonce, 0, 0, 8) = True Then
                            JPJJDKJFPLJKPAKNHLEOGBLKJPNBOKPMCGAJ = DateTime.Now
                        End If
                    End If
                Catch
                End Try
            End Sub

        End Class

#End Region

#Region "Class NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG"

        ''' <summary>
        ''' Session state for the channel-based heartbeat. The client id, payload, Guid and timeout
        ''' are fixed at construction, and _lastConfirmed and _service change as ticks succeed or
        ''' fail.
        ''' </summary>
        Private Class NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG

            ''' <summary>
            ''' Shared handle to the current instance. MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ sets it
            ''' to Nothing on expiry.
            ''' </summary>
            Friend Shared ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP As NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG
            Friend OGDBCNHAJKBNFDBJINMPJDNILGPNCLMMMEEA As Threading.Timer

            Private _clientId As ULong
            Private _payload As Byte()
            Private _timeoutSeconds As Integer
            Private _serviceAddress As String

            Private _lastConfirmed As DateTime
            Private _sessionId As Guid
            ''' <summary>
            ''' _checkInterval is stored by the constructor and not read by any code in this class.
            ''' </summary>
            Private _checkInterval As Integer

            Private _service As hKbV0NIkrxmjDtgaD7cJbeLP
            Private _licenseData As cd

            Private _channelFactory As ChannelFactory(Of hKbV0NIkrxmjDtgaD7cJbeLP)

            ''' <summary>
            ''' Set while a channel is being created. A tick that starts during that time returns at
            ''' once instead of using or replacing the half-built channel.
            ''' </summary>
            Private _reconnecting As Boolean

            Private Shared Sub ReportExpiry(ByVal licenseData As cd)
                MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.JBNFELLCPLCKLHFBDCOADNHFFDOPJNECDBEG(licenseData)
            End Sub

            Public Sub New(ByVal clientId As ULong, ByVal payload As Byte(), ByVal sessionId As Guid, ByVal timeoutSeconds As Integer, ByVal serviceAddress As String, ByVal checkInterval As Integer, ByVal licenseData As cd,
                           ByVal service As hKbV0NIkrxmjDtgaD7cJbeLP, ByVal channelFactory As ChannelFactory(Of hKbV0NIkrxmjDtgaD7cJbeLP))
                Me._clientId = clientId
                Me._payload = payload
                Me._sessionId = sessionId
                Me._timeoutSeconds = timeoutSeconds
                Me._serviceAddress = serviceAddress
                Me._checkInterval = checkInterval
                Me._licenseData = licenseData
                Me._service = service
                ' The timeout counts from construction, so a session that never gets a confirmed
                ' reply lapses _timeoutSeconds after it is created.
                Me._lastConfirmed = DateTime.Now
                Me._channelFactory = channelFactory
            End Sub

            ''' <summary>
            ''' Disposes this instance's timer when one exists, so no further ticks are scheduled,
            ''' and clears the shared handle.
            ''' </summary>
            Public Sub MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ()
                If OGDBCNHAJKBNFDBJINMPJDNILGPNCLMMMEEA IsNot Nothing Then
                    OGDBCNHAJKBNFDBJINMPJDNILGPNCLMMMEEA.Dispose()
                End If
                ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP = Nothing
            End Sub

            ''' <summary>
            ''' Shuts down the current channel. A faulted channel is aborted, because Close on it
            ''' would throw. Any exception during Close also falls back to Abort. Finally always
            ''' clears _service, so the next tick builds a fresh channel.
            ''' </summary>
            Friend Sub NJGCHIPEFKEBADPLCLIBKOJEGEBMJMCKNPEP()
                Dim channel As System.ServiceModel.Channels.IChannel = Nothing
                Try
                    If Me._service IsNot Nothing Then
                        channel = CType(Me._service, System.ServiceModel.Channels.IChannel)
                        If channel.State <> CommunicationState.Faulted Then
                            Call channel.Close()
                        Else
                            Call channel.Abort()
                        End If
                    End If
                Catch ex As CommunicationException
                    If channel IsNot Nothing Then
                        Call channel.Abort()
                    End If
                Catch ex As TimeoutException
                    If channel IsNot Nothing Then
                        Call channel.Abort()
                    End If
                Catch ex As Exception
                    If channel IsNot Nothing Then
                        Call channel.Abort()
                    End If
                Finally
                    Me._service = Nothing
                End Try
            End Sub

            ''' <summary>
            ''' Builds a new channel from the factory. If CreateChannel throws, _service keeps its
            ''' previous value, usually Nothing, and the next tick tries again.
            ''' </summary>
            Friend Sub HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED()
                _reconnecting = True
                Try
                    Me._service = Me._channelFactory.CreateChannel
                Catch
                End Try
                _reconnecting = False
            End Sub

            ''' <summary>
            ''' Timer callback for the channel heartbeat. A state of Boolean True sends opcode 2
            ''' instead of 1. Past the timeout it runs the expiry steps. Otherwise it makes sure a
            ''' channel exists and sends one request.
            ''' </summary>
            Friend Sub KCMHGPOFJPBIGJEKCANGPLGJPEJLBJPHEBOD(ByVal state As Object)
                If (Date.Now - Me._lastConfirmed).TotalSeconds > Me._timeoutSeconds Then
                    If HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseServer)
                    End If
                    If HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                        HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.LicenseServer)
                    End If
                    ' The timer is stopped before ReportExpiry runs, so the expiry path is not
                    ' entered again by later ticks.
                    MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ()
                    HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.BDKDCLADGMMCCJMKIJNLFCPOAHPNBFEEONJK()
                    ReportExpiry(Me._licenseData)
                Else
                    If _reconnecting = True Then
                        Exit Sub
                    End If
                    If Me._service Is Nothing Then
                        HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED()
                    End If
                    ' If reconnecting failed, this tick is skipped. The timeout check above still
                    ' runs on each later tick.
                    If Me._service Is Nothing Then
                        Exit Sub
                    End If
                    Try
                        Dim idBytes As Byte() = BitConverter.GetBytes(Me._clientId)
                        Dim rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                        Dim nonce As Byte() = New Byte(7) {}
                        Call rng.GetBytes(nonce)
                        Dim request As Byte() = New Byte(32 + Me._payload.Length) {}
                        If TypeOf (state) Is Boolean AndAlso CBool(state) = True Then
                            request(0) = 2
                        Else
                            request(0) = 1
                        End If
                        Array.Copy(idBytes, 0, request, 1, 8)
                        Array.Copy(nonce, 0, request, 9, 8)
                        Array.Copy(Me._sessionId.ToByteArray(), 0, request, 17, 16)
                        Array.Copy(Me._payload, 0, request, 33, Me._payload.Length)
                        Dim response As Byte() = Me._service.EIGwTGOrLkVIf0FnPhJw9iR(request)
                        If response IsNot Nothing AndAlso response.Length >= 8 Then
                            Dim signed As Byte() = response
                            ' The reply is parsed only after cd.dmq returns True for it. Replies
                            ' it rejects leave _lastConfirmed unchanged.
                            If cd.dmq(signed) = True Then
                                Dim stream As New IO.MemoryStream(signed)
                                Dim reader As New IO.BinaryReader(stream)
                                stream.Position = 0
                                ' Layout: Int32 signature length, the signature, then content.
                                ' Example: a 60-byte reply with prefix 32 gives a 32-byte
                                ' signature and 60 - 4 - 32 = 24 content bytes.
                                Dim signature As Byte() = reader.ReadBytes(reader.ReadInt32)
                                Dim content As Byte() = reader.ReadBytes(CInt(stream.Length - 4 - signature.Length))
                                reader.Close()
                                ' Both checks must pass. The first passes ca.det the nonce with
                                ' content offset 0 and count 8. The second passes the session Guid
                                ' bytes with content offset 8 and count 16.
                                If ca.det(nonce, content, 0, 0, 8) = True AndAlso ca.det(Me._sessionId.ToByteArray(), content, 0, 8, 16) = True Then
                                    Me._lastConfirmed = DateTime.Now
                                End If
                            End If
                        End If
                    Catch
                        Try
                            NJGCHIPEFKEBADPLCLIBKOJEGEBMJMCKNPEP()
                            HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED()
                        Catch
                        End Try
                    End Try
                End If
            End Sub

        End Class

#End Region

#Region "Class ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA"

        ''' <summary>
        ''' Shared counter pair. LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP is incremented by activations,
        ''' and DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH is the threshold it is compared against.
        ''' </summary>
        Private Class ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA
            Friend DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH As Integer
            Friend LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP As Integer
        End Class

#End Region

#Region "Class MPAPLMNDAHMHELMCANNDIHEEOCBFJDGEAFAB"

        ''' <summary>
        ''' Holds one activation's license data and a reference to the shared counter pair, which
        ''' must be assigned before its timer fires.
        ''' </summary>
        Private Class MPAPLMNDAHMHELMCANNDIHEEOCBFJDGEAFAB

            Friend Shared CMDLDEILAKNOFDEIIKGDCBJAPHMCNPFFIJPG As MPAPLMNDAHMHELMCANNDIHEEOCBFJDGEAFAB

            Friend MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ As Threading.Timer
            Friend JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH As ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA

            Private _counted As Boolean
            Private _licenseData As cd
            Private _licensedAssembly As [Assembly]

            Public Sub New(ByVal licenseData As cd, ByVal licensedAssembly As [Assembly])
                _licensedAssembly = licensedAssembly
                _licenseData = licenseData
            End Sub

            ''' <summary>
            ''' Disposes this instance's timer and clears the shared handle.
            ''' </summary>
            Public Sub AOFJGHLPHDNPKGLJDFBAOFPIBGFIBBLHNEOM()
                If MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ IsNot Nothing Then
                    MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ.Dispose()
                End If
                CMDLDEILAKNOFDEIIKGDCBJAPHMCNPFFIJPG = Nothing
            End Sub

            ''' <summary>
            ''' One-shot timer callback. It disposes its own timer first, then counts this instance
            ''' once, then acts if the count condition holds.
            ''' </summary>
            Friend Sub NFILPHJAJDLDPLEBMAIJGALKLCAFDCJGKNIM(ByVal state As Object)
                Try
                    MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ.Dispose()
                Catch
                End Try
                ' _counted makes sure an instance adds at most one to the shared counter, even if
                ' the callback runs again.
                If _counted = False Then
                    JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                    _counted = True
                End If
                Try
                    ' When dlh is True, it acts once the counter reaches the threshold. Example: a
                    ' threshold of 3 is met on the third counted instance, since 3 <= 3. When dlh
                    ' is False, any count above zero is enough.
                    If (_licenseData.dlh = True AndAlso JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP) OrElse
                       (_licenseData.dlh = False AndAlso JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0) Then
                        ' dki decides which kind is passed to
                        ' FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN: License or Assembly.
                        If _licenseData IsNot Nothing AndAlso _licenseData.dki = True Then
                            HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.License)
                        Else
                            HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.Assembly)
                        End If
                        ' This is the same dispatch on IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM as the
                        ' heartbeats. Here the argument comes from
                        ' FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO instead of a fixed LicenseServer.
                        If HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                            HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                        End If
                        If HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                            HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                        End If
                        If _licenseData.dlp Then
                            If _licenseData.dlk Then
                                ' When ca.ddc is True, the delayed callback is scheduled with
                                ' ca.ddd as the due time and a 30000 ms period. It is started
                                ' before ca.dfo and the message, so it runs on its thread-pool
                                ' schedule however long those take.
                                If ca.ddc Then PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New Threading.Timer(New TimerCallback(AddressOf (New PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ()).PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, ca.ddd, 30000)
                                Try
                                    ca.dfo(System.Diagnostics.Process.GetCurrentProcess.MainWindowHandle, False)
                                Catch
                                End Try
                            End If
                            ' The message text comes from dmd and is shown only when dlp is True.
                            Dim message As String = _licenseData.dmd
                            ca.ShowMessage(message)
                        End If
                        ' When dlk is True, ca.dfr(ca.dfs(), 1) is called here directly, whether
                        ' or not dlp is set.
                        If _licenseData.dlk Then
                            Try
                                ca.dfr(ca.dfs(), 1)
                            Catch
                            End Try
                        End If
                    End If
                Catch
                End Try
            End Sub

        End Class

#End Region

#Region "Class PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ"

        ''' <summary>
        ''' Holds the shared delayed timer started above.
        ''' </summary>
        Private Class PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ
            Friend Shared BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL As Threading.Timer

            ''' <summary>
            ''' Disposes the shared timer on its first run, so the 30000 ms period does not repeat,
            ''' then makes the same ca.dfr call as the direct path.
            ''' </summary>
            Friend Sub PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE(ByVal state As Object)
                BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL.Dispose()
                Try
                    ca.dfr(ca.dfs(), 1)
                Catch
                End Try
            End Sub

        End Class

#End Region

#Region "Class GDNDIOHAPBGHGMPLFEFIMBCKPJHIHAJIGNAB"

        Partial Private Class GDNDIOHAPBGHGMPLFEFIMBCKPJHIHAJIGNAB

            ''' <summary>
            ''' Shared handle to the current instance, cleared by
            ''' OKDBPFJLAJBFDNMDPCDFGAMCHMMBFKAGAIJG.
            ''' </summary>
            Friend Shared CILOOGPAJNLAFBJFNHLLBPMLODCLDJOAMOCA As GDNDIOHAPBGHGMPLFEFIMBCKPJHIHAJIGNAB

            Friend EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ As Threading.Timer

            ''' <summary>
            ''' The shared counter pair, of the same type used by the activation-counting class.
            ''' </summary>
            Friend BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK As ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA

            Private ABGDCEMPKODGCJBMLPGPMCOCMKOBOFGABFEK As Boolean

            Private DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH As cd
            Private GHLJIDPNGJNCHLCBPGHAHPKIMAJEHDKEECHH As cc
            Private LFDCCABDCDMBMFDNFCJGDKOMAKNAJNBFPFIH As Type

            ''' <summary>
            ''' Both byte arrays start empty. They become Nothing only if the constructor is given
            ''' Nothing.
            ''' </summary>
            Private PFJBOHAJOLKIIPPHCLPCAMDNCMPDKAGIPPGG As Byte() = New Byte() {}
            Private HHFCPNLMBILDKAPIFGGPFGPOPGFHFGIIIPOP As Byte() = New Byte() {}

            Public Sub New(ByVal licenseData As cd, ByVal licenseInfo As cc, ByVal licensedType As Type, ByVal primaryBytes As Byte(), ByVal secondaryBytes As Byte())
                DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH = licenseData
                GHLJIDPNGJNCHLCBPGHAHPKIMAJEHDKEECHH = licenseInfo
                LFDCCABDCDMBMFDNFCJGDKOMAKNAJNBFPFIH = licensedType
                PFJBOHAJOLKIIPPHCLPCAMDNCMPDKAGIPPGG = primaryBytes
                HHFCPNLMBILDKAPIFGGPFGPOPGFHFGIIIPOP = secondaryBytes
            End Sub

            ''' <summary>
            ''' Disposes this instance's timer when one exists and clears the shared handle, like
            ''' the disposal methods of the other timer-driven classes.
            ''' </summary>
            Public Sub OKDBPFJLAJBFDNMDPCDFGAMCHMMBFKAGAIJG()
                If EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ IsNot Nothing Then
                    EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ.Dispose()
                End If
                CILOOGPAJNLAFBJFNHLLBPMLODCLDJOAMOCA = Nothing
            End Sub

        End Class

#End Region

    End Class

End Namespace
