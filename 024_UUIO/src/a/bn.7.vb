' Enforces a license at run time from inside a LicenseProvider subclass, through nested classes
' whose methods are timer callbacks. One class sends periodic requests that carry an id, a fresh
' random nonce, a Guid and a byte array through a connection object. When a reply echoes the nonce
' and Guid, it refreshes the time of the last good answer. Once too many seconds have passed
' without one, it switches the shared mode object and runs a cleanup sequence instead. Two other
' classes count firings in a shared counter pair, and past a threshold they set the mode, may show
' a configured message and call awm(awn(), 1).
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace a
Partial Friend Class bn
    Inherits LicenseProvider

    Partial Private Class NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG
        ''' <summary>
        ''' Written into request bytes 1 to 8 via BitConverter, so the byte order is the host's.
        ''' </summary>
        Private FDJNGLOLGHBBFNBCPNLKJNAMINHGFBEOFOPD As ULong
        ''' <summary>
        ''' Appended at request offset 33, so its length decides the total request size.
        ''' </summary>
        Private ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD As Byte()
        ''' <summary>
        ''' Seconds allowed since the last confirmed reply before the callback takes the timeout
        ''' branch instead of sending a request.
        ''' </summary>
        Private BHOABFKFIOICCOAOCFDEOBDNAEPKPBLGHJCD As Integer
        ''' <summary>
        ''' Time of the last reply whose echo passed both avo checks, and the only place this field
        ''' is set in the shown code.
        ''' </summary>
        Private IMCKABANJKEGOFMGMJNCCIGNKOFFHFMBAPGH As DateTime
        ''' <summary>
        ''' Sent as request bytes 17 to 32 and expected back in the echo after the nonce.
        ''' </summary>
        Private MMLADLMCHPELCBIJPACNFNAPLIFEDBKBMGEI As Guid
        ''' <summary>
        ''' Connection object, created lazily by HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED when Nothing
        ''' and used to send each request.
        ''' </summary>
        Private OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF As hKbV0NIkrxmjDtgaD7cJbeLP
        Private CBFHGOBONOBJCNIJLOGKIJGJGCCDOBEEKADG As bq
        ''' <summary>
        ''' When True, the non-timeout branch returns at once, but the timeout check above still
        ''' runs on every tick.
        ''' </summary>
        Private LBPBLGBMJONDDINIJHJMMINEKKOBIGDCAMOA As Boolean

        ''' <summary>
        ''' Timer callback whose body is compiled only when AllowTest is not defined; a Boolean True
        ''' state marks the request with type byte 2, and any other state gives type byte 1.
        ''' </summary>
        Friend Sub KCMHGPOFJPBIGJEKCANGPLGJPEJLBJPHEBOD(state As Object)
#If Not AllowTest Then
            ' Strictly greater than: with an interval of 300, a reply 300 seconds old still sends
            ' a request, and one 301 seconds old takes the timeout branch.
            If (DateTime.Now - IMCKABANJKEGOFMGMJNCCIGNKOFFHFMBAPGH).TotalSeconds > BHOABFKFIOICCOAOCFDEOBDNAEPKPBLGHJCD Then
                ' Depending on the current mode value, HDD or ExternalAssembly, CHELSEA_FC goes to
                ' one of two different setters; any other mode skips both.
                If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.CHELSEA_FC)
                End If
                If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.CHELSEA_FC)
                End If
                ' The cleanup runs in a fixed order: the local reset, then the shared object's
                ' BDKD method, then JEBM with the stored settings.
                MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ()
                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.BDKDCLADGMMCCJMKIJNLFCPOAHPNBFEEONJK()
                JEBMLBKIINFAGOGEHNPPONEHNEHKDFGKEDFF(CBFHGOBONOBJCNIJLOGKIJGJGCCDOBEEKADG)
            Else
                If LBPBLGBMJONDDINIJHJMMINEKKOBIGDCAMOA Then
                    Exit Sub
                End If
                ' If creation fails and the field stays Nothing, the tick is abandoned and the
                ' next tick tries again.
                If OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF Is Nothing Then
                    HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED()
                End If
                If OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF Is Nothing Then
                    Exit Sub
                End If
                Try
                    Dim idBytes As Byte() = BitConverter.GetBytes(FDJNGLOLGHBBFNBCPNLKJNAMINHGFBEOFOPD)

                    ' A new 8-byte nonce on every call means an accepted reply must carry this
                    ' call's nonce, not one from an earlier exchange.
                    Dim random As RandomNumberGenerator = RandomNumberGenerator.Create()
                    Dim nonce(7) As Byte
                    random.GetBytes(nonce)

                    ' VB bounds are inclusive, so the array holds 33 + L bytes: type at 0, id at
                    ' 1-8, nonce at 9-16, Guid at 17-32, data from 33. With L = 10 that is 43
                    ' bytes, indices 0 to 42.
                    Dim request(32 + ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD.Length) As Byte
                    If TypeOf state Is Boolean AndAlso DirectCast(state, Boolean) Then
                        request(0) = 2
                    Else
                        request(0) = 1
                    End If
                    Array.Copy(idBytes, 0, request, 1, 8)
                    Array.Copy(nonce, 0, request, 9, 8)
                    Array.Copy(MMLADLMCHPELCBIJPACNFNAPLIFEDBKBMGEI.ToByteArray, 0, request, 17, 16)
                    Array.Copy(ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD, 0, request, 33, ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD.Length)
                    Dim response As Byte() = OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF.EIGwTGOrLkVIf0FnPhJw9iR(request)
                    ' Nothing and replies under 8 bytes are ignored silently, leaving the
                    ' timestamp unchanged.
                    If response IsNot Nothing AndAlso response.Length >= 8 Then
                        Dim bytesData As Byte() = response
                        ' Parsing is attempted only when bq.bdl returns True for the raw reply.
                        If bq.bdl(bytesData) Then
                            Dim memStream As New MemoryStream(bytesData)
                            Dim binReader As New BinaryReader(memStream)
                            memStream.Position = 0
                            ' Reply layout: a little-endian Int32 length, a payload of that
                            ' length, then the echo as the remainder. A 40-byte reply with length
                            ' 12 gives a 12-byte payload and a 24-byte echo. A negative length
                            ' makes ReadBytes throw and lands in the Catch.
                            Dim temp As Integer = binReader.ReadInt32()

                            Dim payload As Byte() = binReader.ReadBytes(temp)

                            ' Computed from the payload bytes actually read, so a length larger
                            ' than the data leaves an empty echo rather than a negative count.
                            Dim echo As Byte() = binReader.ReadBytes(CInt(memStream.Length - 4 - payload.Length))
                            binReader.Close()
                            ' The timestamp is refreshed only when the nonce check and then the
                            ' Guid check both pass. Any failure leaves it unchanged, so the
                            ' timeout keeps approaching.
                            If avo(nonce, echo, 0, 0, 8) Then
                                If avo(MMLADLMCHPELCBIJPACNFNAPLIFEDBKBMGEI.ToByteArray, echo, 0, 8, 16) Then
                                    IMCKABANJKEGOFMGMJNCCIGNKOFFHFMBAPGH = DateTime.Now
                                End If
                            End If
                        End If
                    End If
                Catch
                    ' On any failure in the exchange, the connection is reset and recreated;
                    ' errors here are swallowed, so the next tick retries.
                    Try
                        NJGCHIPEFKEBADPLCLIBKOJEGEBMJMCKNPEP()
                        HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED()
                    Catch
                    End Try
                End Try
            End If
#End If
        End Sub
    End Class


    ''' <summary>
    ''' Shared counter pair: the first field acts as a threshold, and the second is raised by at
    ''' most one per callback object.
    ''' </summary>
    Private Class ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA
        Friend DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH As Integer
        Friend LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP As Integer
    End Class

    Private Class MPAPLMNDAHMHELMCANNDIHEEOCBFJDGEAFAB
        ''' <summary>
        ''' Shared slot for the current instance, cleared by the cleanup method below.
        ''' </summary>
        Friend Shared CMDLDEILAKNOFDEIIKGDCBJAPHMCNPFFIJPG As MPAPLMNDAHMHELMCANNDIHEEOCBFJDGEAFAB
        Friend MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ As System.Threading.Timer
        Friend JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH As ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA
        Sub New(ByVal settings As bq, ByVal licensedAssembly As System.Reflection.Assembly)
            Me.licensedAssembly = licensedAssembly
            Me.settings = settings
        End Sub

        ''' <summary>
        ''' Disposes the timer if one exists and clears the shared slot; it does not touch the
        ''' counters.
        ''' </summary>
        Public Sub AOFJGHLPHDNPKGLJDFBAOFPIBGFIBBLHNEOM()
            If MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ IsNot Nothing Then
                MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ.Dispose()
            End If
            CMDLDEILAKNOFDEIIKGDCBJAPHMCNPFFIJPG = Nothing
        End Sub

        ''' <summary>
        ''' Guards the counter so repeated firings of one instance add only one.
        ''' </summary>
        Private counted As Boolean
        Private settings As bq
        Private licensedAssembly As System.Reflection.Assembly
        ''' <summary>
        ''' Disposes its own timer first, with errors swallowed even when the timer is Nothing, so
        ''' it should not fire again after this run.
        ''' </summary>
        Friend Sub NFILPHJAJDLDPLEBMAIJGALKLCAFDCJGKNIM(state As Object)
            Try
                MNLALIHELGIOHKAHINGEEGPMFHCOLCDJDAHJ.Dispose()
            Catch
            End Try

            If Not counted Then
                JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                counted = True
            End If
            Try
                ' With bcc True and a threshold of 3, the third counted instance triggers because
                ' 3 <= 3. With bcc False, the first count triggers. A Nothing settings throws here
                ' and the outer Catch swallows it.
                If (settings.bcc AndAlso JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP) _
                    OrElse (Not settings.bcc AndAlso JHKPNJAIBDPAOPMKADGJHOHOFCOJAIOGBFAH.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0) Then

                    ' bbd chooses between the CanShowDebug and NORMAL modes.
                    If settings IsNot Nothing AndAlso settings.bbd Then
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.CanShowDebug)
                    Else
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.NORMAL)
                    End If
                    ' The value read from FJDC goes to HBKJ in HDD mode or to HNLB in
                    ' ExternalAssembly mode; other modes skip both.
                    If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                    End If
                    If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                    End If

                    ' The message path. With bcf set, it may first start the 30-second timer and
                    ' call awj on the main window handle with False, and only then show bcy.
                    If settings.bck Then
                        If settings.bcf = True Then
                            If atx Then
                                ' The period is 30000 ms, but the callback disposes this timer on
                                ' its first run, so it acts once after aty milliseconds, apart
                                ' from the awm call further down.
                                PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(AddressOf New PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE, Nothing, aty, 30000)
                            End If
                            Try
                                awj(Process.GetCurrentProcess().MainWindowHandle, False)
                            Catch
                            End Try
                        End If

                        Dim st As String = settings.bcy
                        ShowMessage(st)
                    End If
                    ' Checked independently of bck, so awm can run without any message shown.
                    If settings.bcf Then
                        Try
                            awm(awn(), 1)
                        Catch
                        End Try
                    End If
                End If
            Catch
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Holds a single shared timer whose callback disposes it and then calls awm.
    ''' </summary>
    Private Class PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ
        Friend Shared BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL As System.Threading.Timer

        ''' <summary>
        ''' Errors from awm or awn are swallowed; the timer is disposed before that call either way.
        ''' </summary>
        Friend Sub PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE(state As Object)
            BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL.Dispose()
            Try
                awm(awn(), 1)
            Catch
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Time-based checker: moves a stored time forward under a shared lock and acts once that time
    ''' reaches a configured limit.
    ''' </summary>
    Private Class GDNDIOHAPBGHGMPLFEFIMBCKPJHIHAJIGNAB

        Friend Shared CILOOGPAJNLAFBJFNHLLBPMLODCLDJOAMOCA As GDNDIOHAPBGHGMPLFEFIMBCKPJHIHAJIGNAB
        Friend EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ As System.Threading.Timer
        Friend BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK As ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA
        Private settings As bq
        Private licenseState As bp
        Private licensedType As Type
        ''' <summary>
        ''' These empty defaults are replaced by whatever the constructor receives, Nothing
        ''' included.
        ''' </summary>
        Private keyData As Byte() = New Byte() {}
        Private extraData As Byte() = New Byte() {}
        Sub New(ByVal settings As bq, ByVal licenseState As bp, ByVal licensedType As Type, ByVal keyData As Byte(), ByVal extraData As Byte())
            Me.settings = settings
            Me.licenseState = licenseState
            Me.licensedType = licensedType
            Me.keyData = keyData
            Me.extraData = extraData
        End Sub

        ''' <summary>
        ''' Same cleanup pattern: dispose the timer if present and clear the shared slot.
        ''' </summary>
        Public Sub OKDBPFJLAJBFDNMDPCDFGAMCHMMBFKAGAIJG()
            If EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ IsNot Nothing Then
                EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ.Dispose()
            End If
            CILOOGPAJNLAFBJFNHLLBPMLODCLDJOAMOCA = Nothing
        End Sub

        Private counted As Boolean
        ''' <summary>
        ''' The Monitor lock on asu serializes runs. The Finally exits only when lockTaken is True,
        ''' so a failed Enter never releases a lock it did not take.
        ''' </summary>
        Friend Sub MGCHEEPFCPLIGDBBPLLMHDFHJDPGHPLGJINH(state As Object)
            Dim lockTaken As Boolean = False
            Dim message As String
            Try
                System.Threading.Monitor.Enter(asu, lockTaken)
                ' azr only moves forward: with azr at 10:00 and now at 10:05 it becomes 10:05, but
                ' if the clock is set back to 9:00 it stays at 10:05 and awe is not called.
                If DateTime.Compare(DateTime.Now, licenseState.azr) >= 0 Then
                    licenseState.azr = DateTime.Now
                    awe(licenseState, licensedType, True, Nothing)
                End If
                ' Fires once the stored time reaches bbs, whether or not it was just updated.
                If licenseState.azr >= settings.bbs Then
                    If Not counted Then
                        BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                        counted = True
                    End If
                    ' AndAlso binds tighter than OrElse, so this test groups the same way as the
                    ' parenthesized one in the count-based callback.
                    If (settings.bcc AndAlso BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP _
                        OrElse Not settings.bcc AndAlso BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0) Then
                        Try
                            If settings IsNot Nothing AndAlso settings.bbd Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.CanShowDebug)
                            Else
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.NORMAL)
                            End If

                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If
                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If


                            ' Disposed only on the trigger path and before the message, so the
                            ' callback stops firing while the message is up.
                            EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ.Dispose()


                            If settings.bci Then
                                message = settings.bct
                                ' Placeholder bo.ayv becomes the limit and bo.ayw the current
                                ' time, both formatted with the current culture.
                                message = message.Replace(bo.ayv, settings.bbs.ToString)
                                message = message.Replace(bo.ayw, DateTime.Now.ToString())
                                If settings.bcf Then
                                    If atx Then
                                        PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(AddressOf New PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE, Nothing, aty, 30000)
                                    End If
                                    Try
                                        awj(Process.GetCurrentProcess().MainWindowHandle, False)
                                    Catch
                                    End Try
                                End If
                                ShowMessage(message)
                            End If

                            If settings.bcf Then
                                Try
                                    awm(awn(), 1)
                                Catch
                                End Try

                                ' Exit Sub still runs the Finally below, so the lock is released.
                                Exit Sub
                            End If

                        Catch
                        End Try
                    End If
                End If
            Finally
                If lockTaken Then
                    System.Threading.Monitor.Exit(asu)
                End If
            End Try
        End Sub
    End Class

    Partial Private Class MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO

        ''' <summary>
        ''' Shared slot for the current instance, cleared by the cleanup method.
        ''' </summary>
        Friend Shared BBKDBEBGNANLMLIOJGIAJIKAIGHOELJBGJOB As MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO
        Friend EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI As System.Threading.Timer
        Private EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD As bq
        Private BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP As bp
        Friend GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN As ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA
        Private IIILGJJOGBALNJODBHFLCABPKJMEJEEHBBFD As Boolean
        Private AKEMCHGOEADLCLMCHBKFHMFJACMIKNMLCEPP As Type
        Private MFKKHLLDBALGIPDEJABEABAFIHELGIJGNBOO As Byte() = New Byte() {}
        Private NGGDMMAFLDMDLNBEHDOCLOHGFFANHHBPJKGA As Byte() = New Byte() {}

        ''' <summary>
        ''' Stores the arguments as given, without checking them or copying the arrays.
        ''' </summary>
        Sub New(ByVal settings As bq, ByVal licenseState As bp, ByVal licensedType As Type, ByVal keyData As Byte(), ByVal extraData As Byte())
            EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD = settings
            BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP = licenseState
            AKEMCHGOEADLCLMCHBKFHMFJACMIKNMLCEPP = licensedType
            MFKKHLLDBALGIPDEJABEABAFIHELGIJGNBOO = keyData
            NGGDMMAFLDMDLNBEHDOCLOHGFFANHHBPJKGA = extraData
        End Sub

        ''' <summary>
        ''' Disposes the timer if present and clears the shared slot.
        ''' </summary>
        Public Sub BOKCECCEOBPFMGHPMGNOLHGAEPEDOAGJIJAJ()
            If EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI IsNot Nothing Then
                EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI.Dispose()
            End If
            BBKDBEBGNANLMLIOJGIAJIKAIGHOELJBGJOB = Nothing
        End Sub

    End Class

End Class
End Namespace
