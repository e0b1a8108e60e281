' Keeps a license confirmed against a remote SOAP activation service and reacts when confirmation
' lapses. A timer callback builds a request from a marker byte, the license id, a fresh random
' 8-byte nonce, an install Guid and the license bytes. It sends the request through br to the SOAP
' proxy, decrypts the reply and refreshes the last-confirmed time only when that reply checks out
' against the nonce. Once the configured interval passes without a refresh, the callback disposes
' its timer, runs shutdown calls and hands the bq state to a routine that may show a message,
' start another timer and call further routines. A sibling class owns a WCF channel factory and
' the channel it opens and closes, and a small timer class runs its stop action at most once.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.IO
Imports System.Threading
Imports System.Text
Imports Microsoft.Win32

Imports System.Runtime.InteropServices
Imports System.Security.Cryptography


Namespace a

    Partial Friend Class bn
        Inherits LicenseProvider

#Region " Web Services Access "

        Partial Friend Class bq
            ''' <summary>
            ''' Decodes Base64 text as UTF-16 bytes and trims the result. An empty string returns an
            ''' empty string without decoding, a Nothing argument fails on .Length, and malformed
            ''' Base64 throws FormatException to the caller.
            ''' </summary>
            Friend Function bdp(ByVal encoded As String) As String
                If encoded.Length <> 0 Then
                    Dim data() As Byte = Convert.FromBase64String(encoded)
                    Return Encoding.Unicode.GetString(data, 0, data.Length).Trim()
                End If
                Return ""
            End Function

            ''' <summary>
            ''' Reads the first eight characters as a four-digit year, two-digit month and two-digit
            ''' day, so "12340506" gives year 1234, month 5, day 6. Characters after the eighth are
            ''' ignored. Input shorter than eight characters makes Substring throw, non-digits make
            ''' Convert.ToInt32 throw, and an impossible month or day makes the Date constructor
            ''' throw.
            ''' </summary>
            Friend Function bdq(ByVal value As String) As Date
                Dim yearText As String = value.Substring(0, 4)
                Dim monthText As String = value.Substring(4, 2)
                Dim dayText As String = value.Substring(6, 2)
                Return New Date(Convert.ToInt32(yearText), Convert.ToInt32(monthText), Convert.ToInt32(dayText))
            End Function

            Friend Shared Function bdr() As Boolean
                Return True
            End Function

            Friend Shared Function bds() As Boolean
                Return False
            End Function
        End Class

        ''' <summary>
        ''' Thin wrapper that hides the SOAP proxy behind an Object field and casts it back on each
        ''' call.
        ''' </summary>
        Friend Class br
            Private client As Object

            Public Sub New(ByVal serviceUrl As String)
                client = New CHKDBNFENCABKCCBLNBMCAOGPJFADBLKKNAO(serviceUrl)
            End Sub

            ''' <summary>
            ''' Performs a blocking Activate round trip. Network and SOAP faults propagate to the
            ''' caller, which in this file is the confirmation callback that swallows them.
            ''' </summary>
            Public Function bdu(ByVal license() As Byte) As Byte()
                Return DirectCast(client, CHKDBNFENCABKCCBLNBMCAOGPJFADBLKKNAO).Activate(license)
            End Function
        End Class

        ''' <summary>
        ''' SOAP proxy for a single Activate operation, offered in blocking form, Begin/End form,
        ''' and event-based async form. Every form sends the license bytes as base64Binary and takes
        ''' back a byte array from the first result slot.
        ''' </summary>
        <DesignerCategory("code"),
         WebServiceBinding(Name:="ActivationServiceSoap", [Namespace]:="http://tempuri.org/"),
         System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42"),
         DebuggerStepThrough()>
        Friend Class CHKDBNFENCABKCCBLNBMCAOGPJFADBLKKNAO
            Inherits SoapHttpClientProtocol

            ''' <summary>
            ''' Completion delegate is created on the first event-based call and reused by later
            ''' calls.
            ''' </summary>
            Private activateOperationCompleted As SendOrPostCallback

            Public Sub New(ByVal serviceUrl As String)
                MyBase.New()
                Me.Url = serviceUrl
            End Sub

            Public Event DPCMOALJCPMPGJDFBOJDGOPPAGMOBFDFLLBP As KFAILIAPOGDLAOMLOKIIGAINIPIKPMNMHDJH

            <SoapDocumentMethod("http://tempuri.org/Activate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
            Public Function Activate(<XmlElement(DataType:="base64Binary")> ByVal license() As Byte) As <XmlElement(DataType:="base64Binary")> Byte()
                ' The operation name comes from the lookup at index 2972, and each call form uses
                ' the same index, so all three reach the same operation.
                Dim methodName As String = d.bg.aqt(2972)
                Dim results() As Object = Me.Invoke(methodName, New Object() {license})
                ' Invoke returns the return value in slot 0. A reply with no value casts to
                ' Nothing rather than failing.
                Return CType(results(0), Byte())
            End Function

            ''' <summary>
            ''' Starts the call without blocking. The caller must pass the returned IAsyncResult to
            ''' the matching End method below to get the bytes or the fault.
            ''' </summary>
            Public Function GKODBLPCCPHMHFOCPEGMNPMBEEEMHOFOLEGL(ByVal license() As Byte, ByVal callback As AsyncCallback, ByVal asyncState As Object) As IAsyncResult
                Dim methodName As String = d.bg.aqt(2972)
                Return Me.BeginInvoke(methodName, New Object() {license}, callback, asyncState)
            End Function

            Public Function CODOAGCPJANCKJNBNGCJIHPMPOHMCHFCPCEO(ByVal asyncResult As IAsyncResult) As Byte()
                Dim results() As Object = Me.EndInvoke(asyncResult)
                Return CType(results(0), Byte())
            End Function

            Public Sub JHBPGJPHGFACMCPJLKFBNMLKIBKEJELAJGDG(ByVal license() As Byte)
                ' Same as the overload below with no user state, so completions from this form
                ' cannot be told apart by state.
                LNKMAPGJJPCGJGNMNCKPNICOHMFGOAHLGNMF(license, Nothing)
            End Sub

            Public Sub LNKMAPGJJPCGJGNMNCKPNICOHMFGOAHLGNMF(ByVal license() As Byte, ByVal userState As Object)
                If activateOperationCompleted Is Nothing Then
                    activateOperationCompleted = AddressOf OnActivateOperationCompleted
                End If
                Dim methodName As String = d.bg.aqt(2972)
                ' Returns at once; the outcome arrives later through OnActivateOperationCompleted
                ' on the context captured by the protocol base class.
                Me.InvokeAsync(methodName, New Object() {license}, activateOperationCompleted, userState)
            End Sub

            Private Sub OnActivateOperationCompleted(ByVal arg As Object)
                ' The Event-suffixed backing field is Nothing when no handler is attached, and in
                ' that case the result is discarded.
                If DPCMOALJCPMPGJDFBOJDGOPPAGMOBFDFLLBPEvent IsNot Nothing Then
                    Dim invokeArgs As InvokeCompletedEventArgs = CType(arg, InvokeCompletedEventArgs)
                    RaiseEvent DPCMOALJCPMPGJDFBOJDGOPPAGMOBFDFLLBP(Me, New JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End Sub

            ''' <summary>
            ''' Cancels only the pending async call that was started with this same userState
            ''' object.
            ''' </summary>
            Public Sub FDOGIDFMLOLMEFKAINAEGOCMJENEPGLGHGCN(ByVal userState As Object)
                MyBase.CancelAsync(userState)
            End Sub
        End Class

        ''' <summary>
        ''' Completion arguments for the event-based call. Reading Result rethrows any stored error
        ''' and raises an error if the call was cancelled, so handlers should check Error and
        ''' Cancelled first.
        ''' </summary>
        <DesignerCategory("code"),
         System.CodeDom.Compiler.GeneratedCode("wsdl", "2.0.50727.42"),
         DebuggerStepThrough()>
        Friend Class JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO
            Inherits AsyncCompletedEventArgs

            Private activateResults() As Object

            Friend Sub New(ByVal results() As Object, ByVal ex As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
                MyBase.New(ex, cancelled, userState)
                activateResults = results
            End Sub

            Public ReadOnly Property Result() As Byte()
                Get
                    Me.RaiseExceptionIfNecessary()
                    Return CType(activateResults(0), Byte())
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Holds a shared timer whose callback performs a stop action once and then disposes that
        ''' timer.
        ''' </summary>
        Private Class MOENJOGFPPIEKHCCOIIKABHKGJNLFCGNMKMH
            Friend Shared PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA As Threading.Timer
            Private Shared stopped As Boolean = False
            Private Shared syncRoot As Object = New Object()

            Friend Shared Sub BJGONLJFFCBEHAGICOEODHMNEBEBIGFLHIEB(ByVal state As Object)
                SyncLock syncRoot
                    ' The stopped flag and the lock together ensure that overlapping timer ticks
                    ' run avv(True) and the disposal at most once, and only while atw is true.
                    If Not stopped AndAlso atw Then
                        stopped = True
                        avv(True)
                        LAAJKDNFEFCEIDGKJGPCJACNGKOGAHCOHIHJ()
                    End If
                End SyncLock
            End Sub

            ''' <summary>
            ''' Disposes and clears the shared timer; a second call finds Nothing and only reassigns
            ''' Nothing.
            ''' </summary>
            Public Shared Sub LAAJKDNFEFCEIDGKJGPCJACNGKOGAHCOHIHJ()
                If PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA IsNot Nothing Then
                    PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA.Dispose()
                End If
                PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA = Nothing
            End Sub
        End Class

        Partial Private Class NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG
            ''' <summary>
            ''' Shared slot for the current instance, cleared by
            ''' MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ.
            ''' </summary>
            Friend Shared ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP As NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG
            Friend OGDBCNHAJKBNFDBJINMPJDNILGPNCLMMMEEA As Threading.Timer
            Private FDJNGLOLGHBBFNBCPNLKJNAMINHGFBEOFOPD As ULong
            Private ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD() As Byte
            Private BHOABFKFIOICCOAOCFDEOBDNAEPKPBLGHJCD As Integer
            Private CAPAMONIJMOBLIMIAOFFJAMKHKMEEJAICHHM As String
            Private IMCKABANJKEGOFMGMJNCCIGNKOFFHFMBAPGH As Date
            Private MMLADLMCHPELCBIJPACNFNAPLIFEDBKBMGEI As Guid
            Private HBNNKKGDNAJGFPBJKCHDKGOFDLPGPNOLJJFA As Integer
            Private OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF As hKbV0NIkrxmjDtgaD7cJbeLP
            Private CBFHGOBONOBJCNIJLOGKIJGJGCCDOBEEKADG As bq
            ''' <summary>
            ''' Factory that HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED uses to create the channel stored
            ''' in the service field.
            ''' </summary>
            Private HBIECJKCECHFPKBECGKILNNEIIHFFKFODPBC As ChannelFactory(Of hKbV0NIkrxmjDtgaD7cJbeLP)
            ''' <summary>
            ''' True only while CreateChannel is running.
            ''' </summary>
            Private LBPBLGBMJONDDINIJHJMMINEKKOBIGDCAMOA As Boolean

            ''' <summary>
            ''' Forwards the bq state to the same lapse handling the confirmation class uses.
            ''' </summary>
            Private Shared Sub JEBMLBKIINFAGOGEHNPPONEHNEHKDFGKEDFF(ByVal state As bq)
                MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.JBNFELLCPLCKLHFBDCOADNHFFDOPJNECDBEG(state)
            End Sub

            Public Sub New(ByVal licenseId As ULong, ByVal licenseData() As Byte, ByVal installId As Guid, ByVal intervalSeconds As Integer, ByVal serviceUrl As String, ByVal options As Integer, ByVal state As bq, ByVal service As hKbV0NIkrxmjDtgaD7cJbeLP, ByVal factory As ChannelFactory(Of hKbV0NIkrxmjDtgaD7cJbeLP))
                Me.FDJNGLOLGHBBFNBCPNLKJNAMINHGFBEOFOPD = licenseId
                Me.ALLMJCNJCFKGMOJBDFJBLDNIPEAFIGKDMOOD = licenseData
                Me.MMLADLMCHPELCBIJPACNFNAPLIFEDBKBMGEI = installId
                Me.BHOABFKFIOICCOAOCFDEOBDNAEPKPBLGHJCD = intervalSeconds
                Me.CAPAMONIJMOBLIMIAOFFJAMKHKMEEJAICHHM = serviceUrl
                Me.HBNNKKGDNAJGFPBJKCHDKGOFDLPGPNOLJJFA = options
                Me.CBFHGOBONOBJCNIJLOGKIJGJGCCDOBEEKADG = state
                Me.OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF = service
                ' Starts the elapsed-time window at construction.
                Me.IMCKABANJKEGOFMGMJNCCIGNKOFFHFMBAPGH = Date.Now
                Me.HBIECJKCECHFPKBECGKILNNEIIHFFKFODPBC = factory
            End Sub

            ''' <summary>
            ''' Disposes this instance's timer and empties the shared slot. The timer field itself
            ''' keeps its disposed reference.
            ''' </summary>
            Public Sub MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ()
                If OGDBCNHAJKBNFDBJINMPJDNILGPNCLMMMEEA IsNot Nothing Then
                    OGDBCNHAJKBNFDBJINMPJDNILGPNCLMMMEEA.Dispose()
                End If
                ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP = Nothing
            End Sub

            ''' <summary>
            ''' Closes the channel gracefully unless it is faulted, because Close on a faulted
            ''' channel throws; faulted channels are aborted instead. Any exception during Close
            ''' also leads to Abort, and Finally clears the field so the next create call starts
            ''' fresh.
            ''' </summary>
            Friend Sub NJGCHIPEFKEBADPLCLIBKOJEGEBMJMCKNPEP()
                Dim channel As IChannel = Nothing
                Try
                    If (Not OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF Is Nothing) Then
                        channel = CType(OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF, IChannel)
                        If (Not channel.State = CommunicationState.Faulted) Then
                            channel.Close()
                        Else
                            channel.Abort()
                        End If
                    End If
                Catch commEx As CommunicationException
                    If (Not channel Is Nothing) Then
                        channel.Abort()
                    End If
                Catch timeoutEx As TimeoutException
                    If (Not channel Is Nothing) Then
                        channel.Abort()
                    End If
                Catch ex As Exception
                    If (Not channel Is Nothing) Then
                        channel.Abort()
                    End If
                Finally
                    OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF = Nothing
                End Try
            End Sub

            ''' <summary>
            ''' A failed CreateChannel is ignored, which leaves the service field holding whatever
            ''' it held before.
            ''' </summary>
            Friend Sub HFOOJIPCMPIOFFBBGDKHJEDKMCGPGHIHFDED()
                LBPBLGBMJONDDINIJHJMMINEKKOBIGDCAMOA = True

                Try
                    OHHCDHLDJOHLGCEIGCIPJBOIGHKPJINLPMMF = HBIECJKCECHFPKBECGKILNNEIIHFFKFODPBC.CreateChannel()
                Catch
                End Try

                LBPBLGBMJONDDINIJHJMMINEKKOBIGDCAMOA = False
            End Sub
        End Class

        ''' <summary>
        ''' Performs the periodic online confirmation, and the lapse handling when confirmation
        ''' stops arriving.
        ''' </summary>
        Private Class MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ
            Friend Shared BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI As MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ
            Friend OGIEBGIGPJAGOCKBPJIIDBNHHHMKFCMCFIKE As Threading.Timer
            Private licenseId As ULong
            Private licenseData() As Byte
            Private intervalSeconds As Integer
            Private serviceUrl As String
            Private lastConfirmed As Date
            Private installId As Guid
            Private options As Integer
            Private licenseState As bq

            ''' <summary>
            ''' When bcq is set, the bdb message is shown. If bcf is also set, a timer may first be
            ''' armed when atx is true, with due time aty and a 30000 ms period, and awj is called
            ''' on the main window handle. Independently of the message, bcf alone triggers
            ''' awm(awn(), 1). Errors from awj and awm are ignored so the remaining steps still run.
            ''' </summary>
            Friend Shared Sub JBNFELLCPLCKLHFBDCOADNHFFDOPJNECDBEG(ByVal state As bq)
                If state.bcq Then
                    Dim message As String = state.bdb
                    If state.bcf Then
                        If atx Then
                            PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New Threading.Timer(AddressOf New PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE, Nothing, aty, 30000)
                        End If
                        Try
                            awj(Process.GetCurrentProcess.MainWindowHandle, False)
                        Catch
                        End Try
                    End If
                    ShowMessage(message)
                End If

                If state.bcf Then
                    Try
                        awm(awn(), 1)
                    Catch
                    End Try
                End If
            End Sub


            ''' <summary>
            ''' Records the construction time as the first confirmation, so the first window runs
            ''' from here.
            ''' </summary>
            Public Sub New(ByVal id As ULong, ByVal data() As Byte, ByVal installGuid As Guid, ByVal interval As Integer, ByVal url As String, ByVal optionValue As Integer, ByVal state As bq)
                licenseId = id
                licenseData = data
                installId = installGuid
                intervalSeconds = interval
                serviceUrl = url
                options = optionValue
                licenseState = state
                lastConfirmed = Date.Now
            End Sub

            ''' <summary>
            ''' Stops future ticks of this instance's timer and empties the shared slot. A tick
            ''' already running continues.
            ''' </summary>
            Public Sub GFCKEOLPMPCIBGBAFJGJANDPHOHILHJCAJLO()
                If OGIEBGIGPJAGOCKBPJIIDBNHHHMKFCMCFIKE IsNot Nothing Then
                    OGIEBGIGPJAGOCKBPJIIDBNHHHMKFCMCFIKE.Dispose()
                End If
                BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI = Nothing
            End Sub

            ''' <summary>
            ''' Timer callback. With intervalSeconds 3600, a gap of 3601 seconds since the last
            ''' confirmation takes the lapse branch, while exactly 3600 does not because the
            ''' comparison is strict.
            ''' </summary>
            Friend Sub FNJHDEDLANNCLPDEIBDNCDHIPBLFEGINHLHJ(ByVal state As Object)
                If (Date.Now - lastConfirmed).TotalSeconds > intervalSeconds Then
                    ' Depending on which of two values the queried object reports, a different
                    ' member is called with 13.
                    If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(13)
                    End If
                    If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(13)
                    End If
                    ' The timer is disposed before reporting so later ticks stop. Exit Sub then
                    ' skips the network attempt on this tick.
                    GFCKEOLPMPCIBGBAFJGJANDPHOHILHJCAJLO()

                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.BDKDCLADGMMCCJMKIJNLFCPOAHPNBFEEONJK()

                    JBNFELLCPLCKLHFBDCOADNHFFDOPJNECDBEG(licenseState)

                    Exit Sub
                End If

                ' Any failure below, including network errors, bad replies or decryption errors,
                ' is swallowed and leaves lastConfirmed unchanged. Repeated failures therefore
                ' eventually trigger the lapse branch.
                Try
                    ' BitConverter writes the 8 id bytes in the machine's native byte order.
                    Dim idBytes() As Byte = BitConverter.GetBytes(licenseId)

                    Dim rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                    ' Eight random bytes, fresh for each request, that the reply must match. A
                    ' reply saved from an earlier request will not match a new nonce.
                    Dim nonce(7) As Byte

                    rng.GetBytes(nonce)

                    ' A VB upper bound of 32 + length gives 33 + length elements. For a 10-byte
                    ' license that is 43 bytes: byte 0 is 1, bytes 1–8 hold the id, 9–16 the
                    ' nonce, 17–32 the Guid, and 33–42 the license.
                    Dim request(32 + licenseData.Length) As Byte
                    request(0) = &H1

                    Array.Copy(idBytes, 0, request, 1, 8)
                    Array.Copy(nonce, 0, request, 9, 8)
                    Array.Copy(installId.ToByteArray, 0, request, 17, 16)
                    Array.Copy(licenseData, 0, request, 33, licenseData.Length)

                    Dim client As New br(serviceUrl)
                    ' Blocks the timer thread until the service replies or fails.
                    Dim response() As Byte = client.bdu(request)

                    ' Replies that are Nothing or shorter than 8 bytes are ignored without
                    ' decrypting.
                    If Not (response Is Nothing OrElse response.Length < 8) Then
                        Dim decrypted() As Byte = New Byte() {}

                        ' The algorithm comes from d.bg.aqp, is forced to CBC, and uses key ath
                        ' and IV ati. Bad padding makes FlushFinalBlock throw, and the Catch below
                        ' absorbs that.
                        Dim aes As SymmetricAlgorithm = d.bg.aqp()
                        aes.Mode = CipherMode.CBC

                        Dim decryptor As ICryptoTransform = aes.CreateDecryptor(ath, ati)
                        Dim buffer As New MemoryStream()
                        Dim cryptoStream As New CryptoStream(buffer, decryptor, CryptoStreamMode.Write)
                        cryptoStream.Write(response, 0, response.Length)
                        cryptoStream.FlushFinalBlock()
                        decrypted = buffer.ToArray()
                        buffer.Close()
                        cryptoStream.Close()

                        ' The plaintext must be exactly 8 bytes. It is then passed to avo with the
                        ' nonce, offsets 0 and 0, and length 8, and only a True result refreshes
                        ' the confirmation time.
                        If Not (decrypted Is Nothing OrElse Not decrypted.Length = 8) Then
                            If (avo(decrypted, nonce, 0, 0, 8)) Then
                                lastConfirmed = Date.Now
                            End If
                        End If
                    End If
                Catch
                End Try

            End Sub
        End Class

#End Region

    End Class

End Namespace
