' Decodes a binary license blob into a set of typed flags, strings, numbers, a date and a
' key/value table, and wraps a SOAP "Activate" call that exchanges byte arrays with a remote
' service. cd.dmr is the entry point for the blob: it strips a length-prefixed header, reads the
' rest as UTF-16 text of alternating key and value items, and converts each value with dms, dmt,
' dmu or dmv. ce and its proxy class send request bytes and return the response bytes, either
' blocking or through Begin/End and event-based calls. The two nested timer classes act on a
' parsed cd instance, and a once-only guard stops a timer callback from running its work twice.
Imports CalteNor
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Threading

Namespace Global.a

    Partial Friend Class ca
        Inherits LicenseProvider

#Region " 解密序列化数据 "

        Partial Friend Class cd

            ''' <summary>
            ''' Cleared at the start of every dmr call but never filled there, so after a successful
            ''' parse it is always empty. It must be non-null before dmr runs, or dmr returns False.
            ''' </summary>
            Friend djs As ArrayList
            Friend djt As Boolean
            Friend dju As Boolean
            Friend djv As Boolean
            Friend djw As Boolean
            Friend djx As Boolean
            Friend djy As String
            Friend djz As String
            Friend dka As Boolean
            Friend dkb As Boolean
            Friend dkc As Boolean
            Friend dkd As Boolean
            Friend dke As Boolean
            Friend dkf As Boolean
            Friend dkg As Boolean
            Friend dkh As Boolean
            Friend dki As Boolean
            Friend dkj As String
            Friend dkk As Boolean
            Friend dkl As Boolean
            Friend dkm As Boolean
            Friend dkn As String
            Friend dko As Boolean
            Friend dkp As Integer
            Friend dkq As String
            Friend dkr As Integer
            Friend dks As Integer
            Friend dkt As Boolean
            Friend dku As Boolean
            Friend dkv As Integer
            Friend dkw As Boolean
            ''' <summary>
            ''' Set only from an eight-digit year, month and day value through dmv, so it never
            ''' carries a time of day.
            ''' </summary>
            Friend dkx As Date
            Friend dky As Boolean
            Friend dkz As Integer
            Friend dla As Boolean
            Friend dlb As Integer
            Friend dlc As Boolean
            Friend dld As Integer
            Friend dle As Boolean
            Friend dlf As Integer
            Friend dlg As Boolean
            Friend dlh As Boolean
            Friend dli As Boolean
            Friend dlj As Boolean
            Friend dlk As Boolean
            Friend dll As Boolean
            Friend dlm As Boolean
            Friend dln As Boolean
            Friend dlo As Boolean
            Friend dlp As Boolean
            Friend dlq As Boolean
            Friend dlr As Boolean
            Friend dls As Boolean
            Friend dlt As Boolean
            Friend dlu As Boolean
            Friend dlv As Boolean
            Friend dlw As Boolean

            Friend dlx As String
            Friend dly As String
            Friend dlz As String
            Friend dma As String
            Friend dmb As String

            Friend dmc As String
            Friend dmd As String
            Friend dme As String
            Friend dmf As String
            Friend dmg As String
            Friend dmh As String
            Friend dmi As Boolean
            Friend dmj As Integer

            Friend dmk As String
            Friend dml As String

            ''' <summary>
            ''' Holds the decoded pairs read under key c.bs.czy(3024). Like djs it must exist before
            ''' dmr is called, and it is emptied on each parse.
            ''' </summary>
            Friend dmm As Hashtable

            ''' <summary>
            ''' Returns True when the whole blob parsed and False on any exception. A failure can
            ''' leave some fields already updated. Scalar fields whose key is missing from the blob
            ''' keep their earlier values, because only the two collections are reset.
            ''' </summary>
            Friend Function dmr(ByVal data As Byte()) As Boolean
                Try

                    Dim stream As IO.MemoryStream = New IO.MemoryStream(data)
                    Dim reader As IO.BinaryReader = New IO.BinaryReader(stream)
                    stream.Position = 0
                    ' The leading Int32 gives the header length, and the header bytes are read and
                    ' then ignored. A negative length makes ReadBytes throw, so the method returns
                    ' False.
                    Dim header() As Byte = reader.ReadBytes(reader.ReadInt32)
                    ' The body is every byte after the 4-byte prefix and the header. For a
                    ' 100-byte blob with a 20-byte header, 100 - 4 - 20 = 76 bytes remain, which
                    ' decode to 38 UTF-16 characters.
                    Dim body() As Byte = reader.ReadBytes(CInt(stream.Length - 4 - header.Length))
                    reader.Close()
                    Dim text As String = Encoding.Unicode.GetString(body, 0, body.Length)

                    djs.Clear()
                    dmm.Clear()
                    ' Keys and values share one "|" separator and alternate: even indexes are keys
                    ' and odd indexes are values. With 5 parts, 5 \ 2 = 2, so only pairs 0-1 and
                    ' 2-3 are read and the unpaired last part is ignored.
                    Dim parts As String() = text.Split("|"c)
                    For i As Integer = 0 To parts.Length \ 2 - 1
                        ' A key that matches no case is skipped. If a key appears twice, the later
                        ' value overwrites the earlier one.
                        Select Case parts(i * 2)
                            Case c.bs.czy(2740)
                                djw = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2744)
                                djx = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2748)
                                djy = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2752)
                                djz = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2756)
                                dka = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2760)
                                djt = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2764)
                                dju = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2768)
                                djv = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2772)
                                dkb = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2776)
                                dkc = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2780)
                                dkd = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2784)
                                dkf = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2788)
                                dkg = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2792)
                                dkh = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2796)
                                dki = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2800)
                                dkj = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2804)
                                dke = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2808)
                                dkk = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2812)
                                dkl = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2816)
                                dkm = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2820)
                                dkn = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2824)
                                dko = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2828)
                                dkp = dmt(parts(i * 2 + 1))
                            Case c.bs.czy(2832)
                                dkq = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2836)
                                dkr = dmt(parts(i * 2 + 1))
                            Case c.bs.czy(2840)
                                dks = dmt(parts(i * 2 + 1))

                            Case c.bs.czy(2844)
                                dkt = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2848)
                                dku = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2852)
                                dkv = dmt(parts(i * 2 + 1))
                            Case c.bs.czy(2856)
                                dkw = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2860)
                                dkx = dmv(parts(i * 2 + 1))
                            Case c.bs.czy(2864)
                                dky = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2868)
                                dkz = dmt(parts(i * 2 + 1))
                            Case c.bs.czy(2872)
                                dla = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2876)
                                dlb = dmt(parts(i * 2 + 1))
                            Case c.bs.czy(2880)
                                dlc = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2884)
                                dld = dmt(parts(i * 2 + 1))
                            Case c.bs.czy(2888)
                                dle = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2892)
                                dlf = dmt(parts(i * 2 + 1))

                            Case c.bs.czy(2896)
                                dlg = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2900)
                                dlh = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2904)
                                dli = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2908)
                                dlj = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2912)
                                dlk = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2916)
                                dll = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2920)
                                dlm = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2924)
                                dln = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2928)
                                dlo = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2932)
                                dlq = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2936)
                                dlr = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2940)
                                dls = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2944)
                                dlt = dms(parts(i * 2 + 1))

                            Case c.bs.czy(2948)
                                dlu = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2952)
                                dlw = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2956)
                                dlv = dms(parts(i * 2 + 1))
                            Case c.bs.czy(2960)
                                dlp = dms(parts(i * 2 + 1))

                            Case c.bs.czy(2964)
                                dlx = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2968)
                                dly = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2972)
                                dlz = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2976)
                                dma = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2980)
                                dmb = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2984)
                                dmc = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2988)
                                dme = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2992)
                                dmf = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(2996)
                                dmg = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(3000)
                                dmh = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(3004)
                                dmd = dmu(parts(i * 2 + 1))

                            Case c.bs.czy(3008)
                                dmi = dms(parts(i * 2 + 1))
                            Case c.bs.czy(3012)
                                dmj = dmt(parts(i * 2 + 1))
                            Case c.bs.czy(3016)
                                dmk = dmu(parts(i * 2 + 1))
                            Case c.bs.czy(3020)
                                dml = dmu(parts(i * 2 + 1))

                            Case c.bs.czy(3024)
                                ' The value is itself Base64-encoded UTF-16 text holding its own
                                ' "|"-separated key/value list. An odd trailing item is dropped in
                                ' the same way as in the outer loop.
                                Dim pairs As String() = dmu(parts(i * 2 + 1)).Split("|"c)

                                For j As Integer = 0 To pairs.Length \ 2 - 1
                                    ' The replacement runs on each key and value only after
                                    ' splitting, so it cannot change where the split happened.
                                    ' Hashtable.Add throws on a repeated key, and that exception
                                    ' ends the whole parse with False.
                                    dmm.Add(pairs(j * 2).Replace(c.bs.czy(3028), c.bs.czy(2668)), pairs(j * 2 + 1).Replace(c.bs.czy(3028), c.bs.czy(2668)))
                                Next

                        End Select
                    Next

                    ' This check runs after the loop, so the order of keys in the blob does not
                    ' matter. If any of these six flags is set, dlg ends up False whatever its own
                    ' parsed value was.
                    If dku Or dkw Or dky Or dla Or dlc Or dle Then
                        dlg = False
                    End If

                Catch
                    Return False
                End Try

                Return True

            End Function

            ''' <summary>
            ''' Returns True only when the text exactly equals c.bs.czy(2280). Any other text,
            ''' including an empty string, gives False and never throws.
            ''' </summary>
            Friend Function dms(ByVal value As String) As Boolean
                If value = c.bs.czy(2280) Then
                    Return True
                End If

                Return False

            End Function

            ''' <summary>
            ''' Throws FormatException for empty or non-numeric text and OverflowException for
            ''' values outside Int32. Inside dmr either exception makes the parse return False.
            ''' </summary>
            Friend Function dmt(ByVal value As String) As Integer
                Return Convert.ToInt32(value)
            End Function

            ''' <summary>
            ''' An empty input short-circuits to "" without decoding. Otherwise the input must be
            ''' valid Base64 of UTF-16 bytes, or FormatException is thrown. Leading and trailing
            ''' whitespace is trimmed from the decoded text.
            ''' </summary>
            Friend Function dmu(ByVal value As String) As String
                If value.Length = 0 Then
                    Return ""
                End If
                Dim bytes() As Byte = Convert.FromBase64String(value)
                Dim decoded As String = Encoding.Unicode.GetString(bytes, 0, bytes.Length)
                Return decoded.Trim
            End Function

            ''' <summary>
            ''' Expects at least eight leading digits in year, month, day order, and any characters
            ''' after the eighth are ignored. Shorter text makes Substring throw, and an impossible
            ''' month or day makes the DateTime constructor throw ArgumentOutOfRangeException.
            ''' </summary>
            Friend Function dmv(ByVal value As String) As Date
                Dim year As String = value.Substring(0, 4)
                Dim month As String = value.Substring(4, 2)
                Dim day As String = value.Substring(6, 2)
                Return New DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day))
            End Function

            Shared Sub New()
                i.bw.SLV0fFIsptsZtjvFft17()
            End Sub

            ''' <summary>
            ''' Constant results, independent of any parsed state.
            ''' </summary>
            Friend Shared Function dmw() As Boolean
                Return True
            End Function

            Friend Shared Function dmx() As Boolean
                Return False
            End Function

        End Class

#End Region

#Region " 调用WebService "

        ''' <summary>
        ''' Thin wrapper that creates one proxy for a fixed service URL and exposes only the
        ''' blocking call.
        ''' </summary>
        Friend Class ce

            Private _service As CHKDBNFENCABKCCBLNBMCAOGPJFADBLKKNAO

            Public Sub New(ByVal serviceUrl As String)
                i.bw.SLV0fFIsptsZtjvFft17()
                _service = New CHKDBNFENCABKCCBLNBMCAOGPJFADBLKKNAO(serviceUrl)
            End Sub

            ''' <summary>
            ''' Sends the request bytes and returns the service's reply bytes. Network and SOAP
            ''' faults are not caught here and reach the caller.
            ''' </summary>
            Public Function dmz(ByVal request() As Byte) As Byte()
                Return _service.Activate(request)
            End Function

        End Class

        ''' <summary>
        ''' SOAP client proxy for one operation. Both the argument and the result are byte arrays,
        ''' sent as base64Binary XML elements in document-literal wrapped style.
        ''' </summary>
        <System.Diagnostics.DebuggerStepThroughAttribute(), _
         System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.42"), _
         System.ComponentModel.DesignerCategoryAttribute("code"), _
         System.Web.Services.WebServiceBindingAttribute(Name:="ActivationServiceSoap", [Namespace]:="http://tempuri.org/")> _
        Friend Class CHKDBNFENCABKCCBLNBMCAOGPJFADBLKKNAO
            Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

            ''' <summary>
            ''' Created lazily on the first event-based call and then reused, so every async call
            ''' routes completion through the same handler.
            ''' </summary>
            Private activateOperationCompleted As System.Threading.SendOrPostCallback

            Public Sub New(ByVal serviceUrl As String)
                MyBase.New()
                i.bw.SLV0fFIsptsZtjvFft17()
                ' Setting Url points every later Invoke at the given endpoint, so the proxy is
                ' ready to use as soon as it is constructed.
                Me.Url = serviceUrl
            End Sub

            Public Event DPCMOALJCPMPGJDFBOJDGOPPAGMOBFDFLLBP As KFAILIAPOGDLAOMLOKIIGAINIPIKPMNMHDJH

            <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Activate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
            Public Function Activate(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal license() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
                ' The operation name passed to Invoke must match the method decorated with the
                ' SOAP attribute. The first element of the result array is the returned byte
                ' array.
                Dim results As Object() = Me.Invoke(c.bs.czy(3032), New Object() {license})
                Return CType(results(0), Byte())
            End Function

            ''' <summary>
            ''' Begin half of the IAsyncResult pattern. Its result must be collected with the
            ''' matching End method below.
            ''' </summary>
            Public Function GKODBLPCCPHMHFOCPEGMNPMBEEEMHOFOLEGL(ByVal license() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
                Return Me.BeginInvoke(c.bs.czy(3032), New Object() {license}, callback, asyncState)
            End Function

            ''' <summary>
            ''' Blocks until the call finishes if it is still pending, and rethrows any fault from
            ''' the call.
            ''' </summary>
            Public Function CODOAGCPJANCKJNBNGCJIHPMPOHMCHFCPCEO(ByVal asyncResult As System.IAsyncResult) As Byte()
                Dim results As Object() = Me.EndInvoke(asyncResult)
                Return CType(results(0), Byte())
            End Function

            Public Sub JHBPGJPHGFACMCPJLKFBNMLKIBKEJELAJGDG(ByVal license() As Byte)
                Me.LNKMAPGJJPCGJGNMNCKPNICOHMFGOAHLGNMF(license, Nothing)
            End Sub

            ''' <summary>
            ''' The userState both tags the completion event and identifies the call for
            ''' cancellation. Passing Nothing, as the overload above does, leaves the call without a
            ''' distinct token.
            ''' </summary>
            Public Sub LNKMAPGJJPCGJGNMNCKPNICOHMFGOAHLGNMF(ByVal license() As Byte, ByVal userState As Object)
                If (Me.activateOperationCompleted Is Nothing) Then
                    Me.activateOperationCompleted = AddressOf Me.MIOMFHEPOCPDKGAOCMADMBAJAPDCMAJEJABF
                End If
                Me.InvokeAsync(c.bs.czy(3032), New Object() {license}, Me.activateOperationCompleted, userState)
            End Sub

            ''' <summary>
            ''' Runs when an event-based call finishes. It repackages the completion data into the
            ''' typed argument class, and does nothing when no handler is attached.
            ''' </summary>
            Private Sub MIOMFHEPOCPDKGAOCMADMBAJAPDCMAJEJABF(ByVal arg As Object)
                If (Not (Me.DPCMOALJCPMPGJDFBOJDGOPPAGMOBFDFLLBPEvent) Is Nothing) Then
                    Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                    RaiseEvent DPCMOALJCPMPGJDFBOJDGOPPAGMOBFDFLLBP(Me, New JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End Sub

            ''' <summary>
            ''' Cancels only a pending call that was started with this same userState.
            ''' </summary>
            Public Sub FDOGIDFMLOLMEFKAINAEGOCMJENEPGLGHGCN(ByVal userState As Object)
                Me.CancelAsync(userState)
            End Sub

        End Class

        ''' <summary>
        ''' Completion data for the event-based Activate call, holding the raw result array until it
        ''' is read.
        ''' </summary>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.42"), _
         System.ComponentModel.DesignerCategoryAttribute("code"), _
         System.Diagnostics.DebuggerStepThroughAttribute()> _
        Friend Class JCOKOIDDPFKLHGGNJONGFKLALHIHLGNBKPMO
            Inherits System.ComponentModel.AsyncCompletedEventArgs

            Private results() As Object

            Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
                MyBase.New(exception, cancelled, userState)
                i.bw.SLV0fFIsptsZtjvFft17()
                Me.results = results
            End Sub

            ''' <summary>
            ''' RaiseExceptionIfNecessary throws when the call was cancelled or failed, so the byte
            ''' array is only read after a successful completion.
            ''' </summary>
            Public Function phjAaoG6s2() As Byte()
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Function

        End Class

#End Region

        ''' <summary>
        ''' Holds a shared timer and runs its callback's work at most once per process.
        ''' </summary>
        Private Class MOENJOGFPPIEKHCCOIIKABHKGJNLFCGNMKMH

            Friend Shared PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA As System.Threading.Timer

            Private Shared _handled As Boolean
            Private Shared _syncRoot As Object

            ''' <summary>
            ''' Timer callback. The lock plus the _handled flag mean that even overlapping timer
            ''' ticks run dfa and the timer teardown only once, and only while ddb is True.
            ''' </summary>
            Friend Shared Sub BJGONLJFFCBEHAGICOEODHMNEBEBIGFLHIEB( _
               ByVal state As Object)

                Dim lockTaken As Boolean = False
                Try
                    ' The overload with lockTaken ensures the Finally block releases the monitor
                    ' only if it was actually acquired.
                    Monitor.Enter(_syncRoot, lockTaken)

                    If Not _handled AndAlso ddb Then

                        ' The flag is set before the calls, so an exception in them still blocks
                        ' any repeat run.
                        _handled = True
                        dfa(True)
                        LAAJKDNFEFCEIDGKJGPCJACNGKOGAHCOHIHJ()

                    End If

                Finally
                    If lockTaken Then
                        Monitor.Exit(_syncRoot)
                    End If

                End Try

            End Sub

            ''' <summary>
            ''' Disposes the shared timer and clears the reference. When the field is already
            ''' Nothing, the method only assigns Nothing again.
            ''' </summary>
            Public Shared Sub LAAJKDNFEFCEIDGKJGPCJACNGKOGAHCOHIHJ()

                If Not PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA Is Nothing Then

                    PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA.Dispose()

                End If

                PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA = Nothing

            End Sub

            Public Sub New()
                i.bw.SLV0fFIsptsZtjvFft17()
            End Sub

            ''' <summary>
            ''' The static constructor creates the lock object before any callback can run, so
            ''' Monitor.Enter never receives Nothing.
            ''' </summary>
            Shared Sub New()
                i.bw.SLV0fFIsptsZtjvFft17()
                _handled = False
                _syncRoot = New Object()
            End Sub

        End Class

        Partial Private Class MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ

            ''' <summary>
            ''' Shared reference to one instance, cleared by GFCKEOLPMPCIBGBAFJGJANDPHOHILHJCAJLO.
            ''' </summary>
            Friend Shared BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI As MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ

            Friend OGIEBGIGPJAGOCKBPJIIDBNHHHMKFCMCFIKE As System.Threading.Timer

            Private NHCIAGNPANGAEFDMBFEGJHHIADDBBFCCFOJL As ULong
            Private IJDFOIDIMJNFJNFHPCEGCLICLABHGAKEOPBM As Byte()
            Private POBDMGKDNDLAHIEMPGPCNJPACPPJCNBPGDCL As Integer
            Private FHFDNFLLEEOIIEKEIGHJBBHJEANNNCLBGBAM As String
            Private JPJJDKJFPLJKPAKNHLEOGBLKJPNBOKPMCGAJ As DateTime
            Private CMHBMGNEKAKMJHIOEJCIFBPDAPKBAHGKBMJA As Guid
            Private JILAGLBFEOFCHCMALGNHLHALLLHHPGACCMEF As Integer
            Private LNDNOKDCOJNGDAMMKGGIBBAJKFPGLDIJELOD As cd

            ''' <summary>
            ''' Acts on a parsed cd. When dlv is set it shows dmg as a message, and before that, if
            ''' dlk is also set, it may start a 30-second repeating timer and calls dfo. Separately,
            ''' whenever dlk is set it calls dfr, even if dlv is False.
            ''' </summary>
            Friend Shared Sub JBNFELLCPLCKLHFBDCOADNHFFDOPJNECDBEG( _
                ByVal info As cd)
                If info.dlv Then
                    Dim message As String = info.dmg

                    If info.dlk Then

                        If ddc Then

                            ' The due time comes from ddd, and the period is 30000 ms, so after
                            ' the first tick the callback repeats every 30 seconds until the timer
                            ' is disposed.
                            PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer( _
                    New System.Threading.TimerCallback(AddressOf New PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, ddd, 30000)

                        End If
                        Try
                            ' MainWindowHandle is IntPtr.Zero when the process has no main window.
                            ' Any exception from this call is swallowed so the message is still
                            ' shown.
                            dfo(Process.GetCurrentProcess().MainWindowHandle, False)
                        Catch
                        End Try

                    End If

                    ' The message is shown only after the timer and window steps above, so those
                    ' run even if showing the message blocks.
                    ShowMessage(message)

                End If

                If info.dlk Then
                    Try
                        ' Any exception here is swallowed, so this method never fails because of
                        ' this step.
                        dfr(dfs(), 1)
                    Catch
                    End Try

                End If

            End Sub

            ''' <summary>
            ''' Stores the supplied values unchanged and stamps the creation moment in local time.
            ''' </summary>
            Public Sub New(ByVal number As ULong, _
                        ByVal data As Byte(), ByVal id As Guid, _
                        ByVal code As Integer, ByVal text As String, _
                        ByVal interval As Integer, ByVal info As cd)

                i.bw.SLV0fFIsptsZtjvFft17()
                NHCIAGNPANGAEFDMBFEGJHHIADDBBFCCFOJL = number
                IJDFOIDIMJNFJNFHPCEGCLICLABHGAKEOPBM = data
                CMHBMGNEKAKMJHIOEJCIFBPDAPKBAHGKBMJA = id
                POBDMGKDNDLAHIEMPGPCNJPACPPJCNBPGDCL = code
                FHFDNFLLEEOIIEKEIGHJBBHJEANNNCLBGBAM = text
                JILAGLBFEOFCHCMALGNHLHALLLHHPGACCMEF = interval
                LNDNOKDCOJNGDAMMKGGIBBAJKFPGLDIJELOD = info
                JPJJDKJFPLJKPAKNHLEOGBLKJPNBOKPMCGAJ = DateTime.Now
            End Sub

            ''' <summary>
            ''' Disposes this instance's timer but leaves the field pointing at the disposed object.
            ''' It also clears the shared instance reference, whichever instance that currently is.
            ''' </summary>
            Public Sub GFCKEOLPMPCIBGBAFJGJANDPHOHILHJCAJLO()

                If Not OGIEBGIGPJAGOCKBPJIIDBNHHHMKFCMCFIKE Is Nothing Then
                    OGIEBGIGPJAGOCKBPJIIDBNHHHMKFCMCFIKE.Dispose()
                End If

                BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI = Nothing
            End Sub

        End Class

    End Class

End Namespace
