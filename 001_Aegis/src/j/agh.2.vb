' Enforces licence and trial limits for the host program with callbacks driven by
' System.Threading.Timer. One class sends a signed heartbeat request through a client object and
' records when a matching answer last came back; once that record is older than an allowed number
' of seconds, it runs a failure path. Two other classes end a trial, either on their first timer
' tick or once a stored "latest seen" time reaches a limit. Both count hits in a shared
' limit/counter pair and report a status code. Depending on the aGk settings, they then show a
' warning and end the process, directly and through a delayed exit timer.
Imports Aegis
Imports calmeZo.IO
Imports System.IO
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports System.Management
Imports System.Threading
Imports System.Net.Sockets
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Security.Cryptography

Namespace Global.j
Partial Friend Class agh : Inherits LicenseProvider

#Region "授权"

#Region "内嵌DLL"

    Partial Private Class NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG

        ''' <summary>
        ''' Sent as eight bytes in BitConverter's platform byte order at request offset 1.
        ''' </summary>
        Private FDJNGLOLGHBBFNBCPNLKJNAMINHGFBEOFOPD As ULong

        ''' <summary>
        ''' Appended at request offset 33; its length alone decides how long the request is.
        ''' </summary>
        Private ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD As Byte()

        ''' <summary>
        ''' Number of seconds a confirmed answer stays valid before the failure path runs.
        ''' </summary>
        Private BHOABFKFIOICCOAOCFDEOBDNAEPKPBLGHJCD As Integer

        ''' <summary>
        ''' Moved to the current time only when a response echoes both the nonce and the Guid back.
        ''' </summary>
        Private IMCKABANJKEGOFMGMJNCCIGNKOFFHFMBAPGH As Date

        ''' <summary>
        ''' Written as 16 bytes at offset 17 and expected back at payload offset 8.
        ''' </summary>
        Private MMLADLMCHPELCBIJPACNFNAPLIFEDBKBMGEI As Guid

        ''' <summary>
        ''' Created lazily by HFOOJIPC... and rebuilt after any exception while sending; while it
        ''' stays Nothing, no request is sent.
        ''' </summary>
        Private OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF As hKbV0NIkrxmjDtgaD7cJbeLP

        Private CBFHGOBONOBJCNIJLOGKIJGJGCCDOBEEKADG As aGk

        ''' <summary>
        ''' When True, the method returns before building a request, but the timeout check above it
        ''' still runs.
        ''' </summary>
        Private LBPBLGBMJONDDINIJHJMMINEKKOBIGDCAMOA As Boolean

        ''' <summary>
        ''' Timer callback: it checks whether the last confirmation has expired, and otherwise sends
        ''' one request and refreshes the confirmation time if the reply matches.
        ''' </summary>
        Friend Sub KCMHGPOFJPBIGJEKCANGPLGJPEJLBJPHEBOD(ByVal state As Object)
            ' Runs before every other check, so an expired confirmation triggers even when the
            ' flag is set or no client exists.
            If (Date.Now - IMCKABANJKEGOFMGMJNCCIGNKOFFHFMBAPGH).TotalSeconds > BHOABFKFIOICCOAOCFDEOBDNAEPKPBLGHJCD Then
                ' Status HDD reports code 13 through HBKJPDKE...; the ExternalAssembly status
                ' below reports the same code through HNLBBCFH....
                If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(13)
                End If
                If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(13)
                End If
                ' After reporting, these calls run in this order and the method returns without
                ' sending anything.
                MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ()
                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.BDKDCLADGMMCCJMKIJNLFCPOAHPNBFEEONJK()
                JEBMLBKIINFAGOGEHNPPONEHNEHKDFGKEDFF(CBFHGOBONOBJCNIJLOGKIJGJGCCDOBEEKADG)
                Return
            End If
            If LBPBLGBMJONDDINIJHJMMINEKKOBIGDCAMOA Then
                Return
            End If
            ' A first attempt to build the client; the second check stops the method if building
            ' failed.
            If OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF Is Nothing Then
                HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED()
            End If
            If OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF Is Nothing Then
                Return
            End If
            Dim idBytes As Byte()
            Dim nonce As Byte()
            Dim request As Byte()
            Dim response As Byte()
            Dim data As Byte()
            Dim stream As MemoryStream
            Dim reader As BinaryReader
            Dim header As Byte()
            Dim payload As Byte()
            Try
                idBytes = BitConverter.GetBytes(FDJNGLOLGHBBFNBCPNLKJNAMINHGFBEOFOPD)
                ' Fresh random bytes on every call, so a reply to an earlier request cannot pass
                ' the echo check for this one.
                nonce = New Byte(7) {}
                Using generator As New RNGCryptoServiceProvider()
                    generator.GetBytes(nonce)
                End Using
                ' The upper bound is 32 + n, so the length is 33 + n: 1 type byte, 8 id bytes, 8
                ' nonce bytes, 16 Guid bytes, then the n data bytes. For n = 10, the array holds
                ' 43 bytes and the data fills offsets 33–42.
                request = New Byte(32 + ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD.Length) {}
                ' A Boolean True state marks the request as type 2; Nothing or any other value
                ' gives type 1.
                If TypeOf state Is Boolean AndAlso CBool(state) Then
                    request(0) = 2
                Else
                    request(0) = 1
                End If
                Array.Copy(idBytes, 0, request, 1, 8)
                Array.Copy(nonce, 0, request, 9, 8)
                Array.Copy(MMLADLMCHPELCBIJPACNFNAPLIFEDBKBMGEI.ToByteArray(), 0, request, 17, 16)
                Array.Copy(ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD, 0, request, 33, ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD.Length)
                response = OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF.EIGwTGOrLkVIf0FnPhJw9iR(request)
                ' Replies that are Nothing or shorter than 8 bytes are ignored, and the
                ' confirmation time stays as it was.
                If response IsNot Nothing AndAlso response.Length >= 8 Then
                    data = response
                    If aGk.axcp(data) Then
                        stream = New MemoryStream(data)
                        reader = New BinaryReader(stream)
                        stream.Position = 0
                        ' Layout: an Int32 header length, that many header bytes, then the
                        ' payload.
                        header = reader.ReadBytes(reader.ReadInt32())
                        ' The payload is whatever follows the header. For example, a 40-byte reply
                        ' with a header length of 12 leaves 40 − 4 − 12 = 24 payload bytes.
                        payload = reader.ReadBytes(CInt(stream.Length - 4 - header.Length))
                        reader.Close()
                        ' awus is given the nonce with count 8 at payload offset 0, and the Guid
                        ' with count 16 at payload offset 8; both must pass before the time is
                        ' refreshed.
                        If awus(nonce, payload, 0, 0, 8) AndAlso awus(MMLADLMCHPELCBIJPACNFNAPLIFEDBKBMGEI.ToByteArray(), payload, 0, 8, 16) Then
                            IMCKABANJKEGOFMGMJNCCIGNKOFFHFMBAPGH = Date.Now
                        End If
                    End If
                End If
            Catch
                ' Any failure tears the client down and rebuilds it, and errors here are
                ' swallowed. The confirmation time is not refreshed, so repeated failures end in
                ' the timeout path.
                Try
                    NJGCHIPEFKEBADPLCLIBKOJEGEBMJMCKNPEP()
                    HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED()
                Catch
                End Try
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' A limit/counter pair. The trial classes below increment the counter and compare it with the
    ''' limit.
    ''' </summary>
    Private Class ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA

        ''' <summary>
        ''' Limit, used only when settings.axbg is True.
        ''' </summary>
        Friend DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH As Integer

        ''' <summary>
        ''' Counter, incremented at most once by each trial object.
        ''' </summary>
        Friend LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP As Integer

    End Class

    Private Class MPAPLMNDAHMHELMCANNDIHEEOCBFJDGEAFAB


        ''' <summary>
        ''' Current instance; AOFJGHLP... resets it to Nothing.
        ''' </summary>
        Friend Shared CMDLDEILAKNOFDEIIKGDCBJAPHMCNPFFIJPG As MPAPLMNDAHMHELMCANNDIHEEOCBFJDGEAFAB

        Friend MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ As System.Threading.Timer

        Friend JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH As ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA

        ''' <summary>
        ''' Guards the increment so repeated ticks of one instance count only once.
        ''' </summary>
        Private counted As Boolean

        Private settings As aGk

        Private hostAssembly As System.Reflection.Assembly

        Sub New(ByVal licenseSettings As aGk, ByVal sourceAssembly As Reflection.Assembly)
            hostAssembly = sourceAssembly
            settings = licenseSettings
        End Sub

        ''' <summary>
        ''' Stops the timer if one exists and clears the shared instance.
        ''' </summary>
        Sub AOFJGHLPHDNPKGLJDFBAOFPIBGFIBBLHNEOM()
            If MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ IsNot Nothing Then MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ.Dispose()
            CMDLDEILAKNOFDEIIKGDCBJAPHMCNPFFIJPG = Nothing
        End Sub

        ''' <summary>
        ''' 工作体验版时间控制
        ''' </summary>
        Friend Sub NFILPHJAJDLDPLEBMAIJGALKLCAFDCJGKNIM(ByVal state As Object)
            ' The timer is disposed first, so this check effectively runs once; the Try covers a
            ' timer that was never set.
            Try
                MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ.Dispose()
            Catch

            End Try
            If counted = False Then
                JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                counted = True
            End If
            Try
                ' With axbg True and a limit of 2 on a shared counter object, the first instance
                ' raises the counter to 1 and nothing happens, while the second raises it to 2 and
                ' triggers. With axbg False, any count above 0 triggers.
                If (settings.axbg = True AndAlso JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP) OrElse
                    (settings.axbg = False AndAlso JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0) Then
                    ' Status code 12 is reported when axah is set, otherwise code 3.
                    If settings IsNot Nothing AndAlso settings.axah = True Then
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(12)
                    Else
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(3)
                    End If
                    ' The value from FJDCFMKG... is forwarded to whichever of the two status
                    ' reporters matches the current status.
                    If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                    End If
                    If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                    End If
                    ' axbo controls the warning. When axbj is also set, the exit timer and the
                    ' awvn call on the main window handle come before the message.
                    If settings.axbo = True Then
                        If settings.axbj = True Then
                            If awtb = True Then
                                ' The first tick comes after awtc milliseconds with a period of
                                ' 30000 ms; the callback disposes the timer, so normally only one
                                ' tick runs.
                                PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, awtc, 30000)
                            End If
                            Try
                                awvn(Process.GetCurrentProcess().MainWindowHandle, False)
                            Catch

                            End Try
                        End If
                        '显示警告信息
                        Dim message As String = settings.axcc
                        agh.ShowMessage(message)
                    End If
                    ' axbj also calls the exit routine directly after the message step, whether or
                    ' not a message was shown.
                    If settings.axbj = True Then
                        '退出程序
                        Try
                            awvq(awvr(), 1)
                        Catch
                        End Try
                    End If
                End If
            Catch

            End Try

        End Sub

    End Class

    ''' <summary>
    ''' Holds one shared delayed-exit timer. Creating another one replaces the reference, and the
    ''' callback disposes whatever timer the field then holds.
    ''' </summary>
    Private Class PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ

        Friend Shared BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL As System.Threading.Timer

        Friend Sub PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE(ByVal state As Object)
            ' Disposed before exiting so the 30-second period cannot fire again.
            BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL.Dispose()

            Try
                '退出程序
                awvq(awvr(), 1)
            Catch
            End Try
        End Sub
    End Class

    Private Class GDNDIOHAPBGHGMPLFEFIMBCKPJHIHAJIGNAB

        ''' <summary>
        ''' Current instance; OKDBPFJL... resets it to Nothing.
        ''' </summary>
        Friend Shared CILOOGPAJNLAFBJFNHLLBPMLODCLDJOAMOCA As GDNDIOHAPBGHGMPLFEFIMBCKPJHIHAJIGNAB

        Friend EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ As System.Threading.Timer

        Friend BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK As ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA

        Private counted As Boolean

        Private settings As aGk

        ''' <summary>
        ''' Holds awyv, the latest time seen; awvi persists it together with stateType.
        ''' </summary>
        Private licenseState As aGj

        Private stateType As Type

        Private firstData As Byte() = New Byte() {}

        Private secondData As Byte() = New Byte() {}

        Sub New(ByVal licenseSettings As aGk, ByVal stateValue As aGj, ByVal valueType As Type, ByVal firstBytes As Byte(), ByVal secondBytes As Byte())
            settings = licenseSettings
            licenseState = stateValue
            stateType = valueType
            firstData = firstBytes
            secondData = secondBytes
        End Sub

        Sub OKDBPFJLAJBFDNMDPCDFGAMCHMMBFKAGAIJG()
            If EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ IsNot Nothing Then EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ.Dispose()
            CILOOGPAJNLAFBJFNHLLBPMLODCLDJOAMOCA = Nothing
        End Sub

        ''' <summary>
        ''' 工作站体验版时间控制
        ''' </summary>
        Friend Sub MGCHEEPFCPLIGDBBPLLMHDFHJDPGHPLGJINH(ByVal state As Object)
            Dim message As String
            ' Locked on awry so that concurrent ticks cannot interleave the update and save of
            ' awyv.
            SyncLock awry
                ' awyv only moves forward. If awyv is 10:00 and the clock reads 09:00, nothing is
                ' saved, and 10:00 is still compared with axaw below.
                If Date.Compare(Date.Now, licenseState.awyv) >= 0 Then
                    licenseState.awyv = Date.Now
                    awvi(licenseState, stateType, True, Nothing)
                End If
                ' Expiry holds once the stored time reaches settings.axaw; until then, each tick
                ' only updates the stored time.
                If licenseState.awyv >= settings.axaw Then
                    If counted = False Then
                        BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                        counted = True
                    End If
                    If (settings.axbg = True AndAlso BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP) OrElse
                        (settings.axbg = False AndAlso BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0) Then
                        Try
                            If settings IsNot Nothing AndAlso settings.axah = True Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(12)
                            Else
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(3)
                            End If
                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If
                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If
                            ' Stops further ticks once the limit has triggered.
                            EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ.Dispose()
                            If settings.axbm = True Then
                                '显示警告信息
                                message = settings.axbx
                                ' The awxz placeholder becomes the expiry time and awya becomes
                                ' the current time.
                                message = message.Replace(agi.awxz, settings.axaw.ToString())
                                message = message.Replace(agi.awya, Date.Now.ToString())
                                If settings.axbj = True Then
                                    If awtb = True Then
                                        PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, awtc, 30000)
                                    End If
                                    Try
                                        awvn(Process.GetCurrentProcess().MainWindowHandle, False)
                                    Catch

                                    End Try
                                End If
                                agh.ShowMessage(message)
                            End If
                            ' Runs even when axbm is False, so the process can end without a
                            ' warning.
                            If settings.axbj = True Then
                                Try
                                    '退出程序
                                    awvq(awvr(), 1)
                                Catch
                                End Try
                            End If
                        Catch

                        End Try
                    End If

                End If
            End SyncLock
        End Sub
    End Class

    Partial Private Class MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO

        ''' <summary>
        ''' Current instance; BOKCECCE... resets it to Nothing.
        ''' </summary>
        Friend Shared BBKDBEBGNANLMLIOJGIAJIKAIGHOELJBGJOB As MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO

        Friend EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI As System.Threading.Timer

        Private EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD As aGk

        Private BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP As aGj

        Friend GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN As ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA

        Private IIILGJJOGBALNJODBHFLCABPKJMEJEEHBBFD As Boolean

        Private AKEMCHGOEADLCLMCHBKFHMFJACMIKNMLCEPP As Type

        Private MFKKHLLDBALGIPDEJABEABAFIHELGIJGNBOO As Byte() = New Byte() {}

        Private NGGDMMAFLDMDLNBEHDOCLOHGFFANHHBPJKGA As Byte() = New Byte() {}

        ''' <summary>
        ''' Only stores its arguments; no checking happens here.
        ''' </summary>
        Sub New(ByVal licenseSettings As aGk, ByVal stateValue As aGj, ByVal valueType As Type, ByVal firstBytes As Byte(), ByVal secondBytes As Byte())
            EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD = licenseSettings
            BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP = stateValue
            AKEMCHGOEADLCLMCHBKFHMFJACMIKNMLCEPP = valueType
            MFKKHLLDBALGIPDEJABEABAFIHELGIJGNBOO = firstBytes
            NGGDMMAFLDMDLNBEHDOCLOHGFFANHHBPJKGA = secondBytes
        End Sub

        ''' <summary>
        ''' Stops the timer if one exists and clears the shared instance.
        ''' </summary>
        Sub BOKCECCEOBPFMGHPMGNOLHGAEPEDOAGJIJAJ()
            If EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI IsNot Nothing Then EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI.Dispose()
            BBKDBEBGNANLMLIOJGIAJIKAIGHOELJBGJOB = Nothing
        End Sub

    End Class

#End Region


#End Region

End Class
End Namespace
