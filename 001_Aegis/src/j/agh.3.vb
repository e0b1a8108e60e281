' Enforces trial limits from timer callbacks. One callback advances a stored count of used days
' from the last recorded date. The other increments a stored run count. Once its limit is passed,
' each callback bumps a shared counter, reports a status through the same singleton, disposes its
' timer, can show a message with its placeholders filled in, and can call agh.awvq. Both callbacks
' lock agh.awry, so they run one at a time against shared state. Alongside them are a License
' subclass that holds a key, a class bound to agh as its license provider, and an RSA subclass
' that reads eight named XML elements into fields.
Imports Aegis
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Threading

Namespace Global.j
Partial Friend Class agh
    Inherits LicenseProvider

    Partial Private Class MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO

        ''' <summary>
        ''' Timer callback with the TimerCallback signature; state is not read. usedDays keeps the
        ''' stored total so the test below is true whenever at least one whole day lies between now
        ''' and awyw, in either direction. TimeSpan.Days truncates, so 23 hours gives 0 and nothing
        ''' changes.
        ''' </summary>
        Friend Sub ODMHMMHPAFALPPDKBHHIBIEMCBFLNKONGFDF(ByVal state As Object)
            Dim usedDays As Integer
            Dim today As DateTime
            Dim remaining As Integer
            Dim message As String
            SyncLock agh.awry
                usedDays = BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awza
                If usedDays <> BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awza + Math.Abs(DateTime.Now.Subtract(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awyw).Days) Then
                    ' Days are added only when the clock is past awyw. Example: awza=5 and awyw
                    ' three days ago gives awza=8. If the clock is set back two days, awza stays 5
                    ' but awyw is still reset to today.
                    If DateTime.Now.CompareTo(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awyw) > 0 Then
                        BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awza += Math.Abs(DateTime.Now.Subtract(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awyw).Days)
                    End If
                    ' Built from year, month and day only, so the time of day is dropped and later
                    ' gaps are measured from midnight.
                    today = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day)
                    BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awyw = today
                    ' The new total goes to the singleton and to agh.awvi together with the reset
                    ' date.
                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().MHCPOAMCIFFCNCIIMAGEILGBLCAJMKLGGNJM(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awza)
                    agh.awvi(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP, AKEMCHGOEADLCLMCHBKFHMFJACMIKNMLCEPP, True, Nothing)
                End If
                ' Strictly greater: with axau=30, a total of 30 still passes and 31 triggers.
                If BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awza > EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axau Then
                    ' The flag makes this instance add to the shared counter only once, however
                    ' many more ticks arrive after expiry.
                    If Not IIILGJJOGBALNJODBHFLCABPKJMEJEEHBBFD Then
                        GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                        IIILGJJOGBALNJODBHFLCABPKJMEJEEHBBFD = True
                    End If
                    ' And binds tighter than OrElse, so this reads (axbg And DLO <= LEB) OrElse
                    ' (Not axbg And LEB > 0). With axbg set and DLO=2, the first expired checker
                    ' makes LEB=1 and does nothing; the second makes LEB=2 and triggers.
                    If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axbg AndAlso GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP OrElse Not EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axbg AndAlso GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0 Then
                        Try
                            ' Picks which enum value, 12 or 3, is passed to the singleton,
                            ' depending on axah.
                            If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD IsNot Nothing AndAlso EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axah Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(CType(12, IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ))
                            Else
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(CType(3, IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ))
                            End If
                            ' When the singleton's mode query returns HDD, its own FJDC result is
                            ' handed back to HBKJ.
                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If
                            ' The same pattern for ExternalAssembly, using HNLB instead.
                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If
                            ' Disposing the timer stops further ticks from being scheduled once
                            ' the limit has been handled.
                            EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI.Dispose()
                            If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axbl Then
                                ' Clamped at zero: axau=30 and awza=33 gives -3, shown as 0.
                                remaining = EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axau - BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awza
                                If remaining < 0 Then
                                    remaining = 0
                                End If
                                ' The template's three placeholders receive used days, the limit
                                ' and the remaining days. For awza=31 and axau=30 they become
                                ' "31", "30" and "0".
                                message = EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axbw
                                message = message.Replace(agh.agi.awxv, BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP.awza.ToString())
                                message = message.Replace(agh.agi.awxy, EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axau.ToString())
                                message = message.Replace(agh.agi.awxw, remaining.ToString())
                                ' When axbj is set and agh.awtb holds, a timer calls the closer's
                                ' method after agh.awtc ms and then every 30000 ms. It is kept in
                                ' a shared field so it stays referenced.
                                If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axbj Then
                                    If agh.awtb Then
                                        Dim closer As New agh.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ()
                                        agh.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New TimerCallback(AddressOf closer.PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, agh.awtc, 30000)
                                    End If
                                    Try
                                        ' Failures here are ignored so the message below is still
                                        ' shown.
                                        agh.awvn(Process.GetCurrentProcess().MainWindowHandle, False)
                                    Catch
                                    End Try
                                End If
                                ' The timer above is started before this call, so its first tick
                                ' is counted from before the message rather than from when the
                                ' call returns.
                                agh.ShowMessage(message)
                            End If
                            ' axbj gates both the timer set-up above and this call to agh.awvq.
                            ' The surrounding Try swallows any exception from these steps, and
                            ' SyncLock still releases the lock.
                            If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.axbj Then
                                Try
                                    agh.awvq(agh.awvr(), 1)
                                Catch
                                End Try
                                Return
                            End If
                        Catch
                        End Try
                    End If
                End If
            End SyncLock
        End Sub
    End Class

    ''' <summary>
    ''' Count-based checker. It holds the settings, run state, licensed type and two byte arrays
    ''' given to its constructor, plus the timer and the shared counter object.
    ''' </summary>
    Private Class EIGPBJEMENCPGGDACEICCMCKCIMLOBDPOEOC
        ''' <summary>
        ''' Shared instance, cleared by the cleanup method.
        ''' </summary>
        Friend Shared GIHEEJIGFACNPAMKEHFFAMDLJJFKKEHEEGFF As agh.EIGPBJEMENCPGGDACEICCMCKCIMLOBDPOEOC
        ''' <summary>
        ''' Timer disposed both by cleanup and by the callback once the limit is handled.
        ''' </summary>
        Friend MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN As System.Threading.Timer
        Private settings As agh.agk
        Private runState As agh.agj
        ''' <summary>
        ''' Shared counter object whose LEB and DLO values decide whether enforcement runs.
        ''' </summary>
        Friend PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG As agh.ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA
        ''' <summary>
        ''' Ensures this instance adds to the shared counter only once.
        ''' </summary>
        Private limitCounted As Boolean
        Private licensedType As Type
        ''' <summary>
        ''' New Byte(-1) {} has length zero, so these fields are empty arrays rather than Nothing
        ''' until the constructor assigns them.
        ''' </summary>
        Private firstBytes As Byte() = New Byte(-1) {}
        Private secondBytes As Byte() = New Byte(-1) {}

        ''' <summary>
        ''' Disposes the timer first when one exists, then clears the shared reference.
        ''' </summary>
        Public Sub IHEHGOMJKBBIHOIEDDEEKFNPAJPFOEKEGCEH()
            If MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN IsNot Nothing Then
                MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN.Dispose()
            End If
            GIHEEJIGFACNPAMKEHFFAMDLJJFKKEHEEGFF = Nothing
        End Sub

        ''' <summary>
        ''' Stores the arguments as given; the arrays are reference types, so the caller's arrays
        ''' are shared, not copied.
        ''' </summary>
        Public Sub New(ByVal settingsValue As agh.agk, ByVal stateValue As agh.agj, ByVal typeValue As Type, ByVal firstData As Byte(), ByVal secondData As Byte())
            settings = settingsValue
            runState = stateValue
            licensedType = typeValue
            firstBytes = firstData
            secondBytes = secondData
        End Sub

        ''' <summary>
        ''' Each tick increments awyz, reports it to the singleton and passes the state with the
        ''' licensed type to agh.awvi before the limit test.
        ''' </summary>
        Friend Sub KOFKAOEICFFAMAMFFFMEIDJPONOLEJNGGCFN(ByVal state As Object)
            Dim remaining As Integer
            Dim message As String
            SyncLock agh.awry
                runState.awyz += 1
                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().JCAGPLFGKDPLCGIHGMAPBFJFLCNHJLHLNEFG(runState.awyz)
                agh.awvi(runState, licensedType, True, Nothing)
                ' Uses >=, unlike the day check: with axbc=10, the tenth tick triggers.
                If runState.awyz >= settings.axbc Then
                    If Not limitCounted Then
                        PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                        limitCounted = True
                    End If
                    ' Same grouping as the day-based rule: (axbg And DLO <= LEB) OrElse (Not axbg
                    ' And LEB > 0).
                    If settings.axbg AndAlso PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP OrElse Not settings.axbg AndAlso PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0 Then
                        ' axah picks enum value 12 or 3 for the singleton.
                        If settings IsNot Nothing AndAlso settings.axah Then
                            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(CType(12, IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ))
                        Else
                            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(CType(3, IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ))
                        End If
                        ' The HDD and ExternalAssembly modes route the FJDC result to different
                        ' singleton methods.
                        If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                        End If
                        If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                        End If
                        ' Stops further ticks from being scheduled.
                        MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN.Dispose()
                        If settings.axbr Then
                            ' Clamped at zero: axbc=10 and awyz=12 gives 0.
                            remaining = settings.axbc - runState.awyz
                            If remaining < 0 Then
                                remaining = 0
                            End If
                            ' Placeholders receive runs used, the limit and the runs remaining.
                            message = settings.axcb
                            message = message.Replace(agh.agi.awyf, runState.awyz.ToString())
                            message = message.Replace(agh.agi.awyg, settings.axbc.ToString())
                            message = message.Replace(agh.agi.awxx, remaining.ToString())
                            ' Same timer and window steps as the day-based checker, gated by axbj
                            ' and agh.awtb.
                            If settings.axbj Then
                                If agh.awtb Then
                                    Dim closer As New agh.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ()
                                    agh.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New TimerCallback(AddressOf closer.PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, agh.awtc, 30000)
                                End If
                                Try
                                    agh.awvn(Process.GetCurrentProcess().MainWindowHandle, False)
                                Catch
                                End Try
                            End If
                            agh.ShowMessage(message)
                        End If
                        ' Runs only when axbj is set; exceptions from agh.awvq are ignored.
                        If settings.axbj Then
                            Try
                                agh.awvq(agh.awvr(), 1)
                            Catch
                            End Try
                        End If
                    End If
                End If
            End SyncLock
        End Sub
    End Class

    ''' <summary>
    ''' The attribute names agh as this class's provider, so LicenseManager consults agh for it.
    ''' </summary>
    <LicenseProvider(GetType(agh))>
    Private Class CIJNNBHHBFFJNFIPILFINMNMABAFPOMOGLFD
        Private Sub ValidateLicense()
            ' LicenseManager.Validate asks the registered provider for the resolved type and
            ' throws LicenseException if no valid license is granted.
            LicenseManager.Validate(Type.GetTypeFromHandle(af.agg.e53w34m968awCm9P85taUZe(33557352)))
        End Sub
    End Class

    ''' <summary>
    ''' Provides a simple System.ComponentModel.License component.
    ''' </summary>
    Private Class PMMJEBNPMLMDBHHHBHKCPDMJJKDNAIOJKJEO
        Inherits License
        ''' <summary>
        ''' Keeps the context and key; LicenseKey returns the key unchanged.
        ''' </summary>
        Public Sub New(ByVal context As Object, ByVal text As String)
            Me.mContext = context
            Me.mKey = text
        End Sub

        ''' <summary>
        ''' Left empty because the object holds only managed references.
        ''' </summary>
        Public Overrides Sub Dispose()

        End Sub

        Public Overrides ReadOnly Property LicenseKey() As String
            Get
                Return Me.mKey
            End Get
        End Property

        Private mContext As Object
        Private mKey As String
    End Class

    ''' <summary>
    ''' Provides an implementation of the System.Security.Cryptography.RSA asymmetric algorithm.
    ''' </summary>
    Partial Friend Class GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL
        Inherits RSA


        ''' <summary>
        ''' Default size of 256 bytes, that is 2048 bits.
        ''' </summary>
        Public Sub New()
            Me.KBDDFLNBGEKBFIPMEGDCIJDAIFALFGMIEPPE = 256
        End Sub

        ''' <summary>
        ''' Takes bits and stores bytes by integer division: 1024 gives 128, and 1020 gives 127.
        ''' </summary>
        Public Sub New(ByVal a As Integer)
            Me.KBDDFLNBGEKBFIPMEGDCIJDAIFALFGMIEPPE = a \ 8
        End Sub

        ''' <summary>
        ''' Clears all eight fields first so values from an earlier key do not survive. It then
        ''' walks the content nodes: each element is offered to the helper with one field at a time
        ''' until the helper returns True, end tags are consumed, the end of input returns, and any
        ''' other node type throws ArgumentException.
        ''' </summary>
        Public Overrides Sub FromXmlString(ByVal xmlPublisherString As String)
            Dim sdr As New IO.StringReader(xmlPublisherString)
            Dim xtr As New Xml.XmlTextReader(sdr)
            ' With no resolver, external references in the input are not fetched.
            xtr.XmlResolver = Nothing
            Dim nt As Xml.XmlNodeType = Xml.XmlNodeType.None
            Dim cs2 As String
            Dim ssf As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = Nothing
            Me.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = Nothing
            Me.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = ssf
            Me.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = ssf
            Me.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = ssf
            Me.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = ssf
            Me.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = ssf
            Me.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = ssf
            Me.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = ssf
            Do
                ' MoveToContent skips whitespace, comments and processing instructions, so those
                ' never reach the Case Else throw.
                nt = xtr.MoveToContent()
                Select Case nt
                    Case Xml.XmlNodeType.Element
                        cs2 = xtr.Name
                        If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xtr, cs2, k.agb.awqd(73196), Me.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP) Then Continue Do
                        If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xtr, cs2, k.agb.awqd(73200), Me.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA) Then Continue Do
                        If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xtr, cs2, k.agb.awqd(33404), Me.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP) Then Continue Do
                        If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xtr, cs2, k.agb.awqd(41500), Me.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI) Then Continue Do
                        If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xtr, cs2, k.agb.awqd(73204), Me.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC) Then Continue Do
                        If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xtr, cs2, k.agb.awqd(73208), Me.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK) Then Continue Do
                        If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xtr, cs2, k.agb.awqd(73212), Me.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP) Then Continue Do
                        If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xtr, cs2, k.agb.awqd(72820), Me.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH) Then Continue Do
                        ' An element no helper claims has its text read and discarded, leaving the
                        ' reader at its end tag for the next pass.
                        xtr.ReadString()
                    Case Xml.XmlNodeType.None
                        Return
                    Case Xml.XmlNodeType.EndElement
                        xtr.ReadEndElement()
                        Continue Do
                    Case Else
                        Throw New ArgumentException()
                End Select
            Loop
        End Sub

        ''' <summary>
        ''' Shared byte array field; it starts as Nothing.
        ''' </summary>
        Friend Shared GIAODHNIPAHAKPIMONIHHLDHFGELBMPALOFH() As Byte

        ''' <summary>
        ''' Two flag constants on separate bits.
        ''' </summary>
        Private Const LFIHINENOMLLIKBABANCBEOBKGLAHOJANCAG As Integer = &H01

        Private Const MGNCLHJDGFAHOEOBBHDPGPDMNEMMBMNECGPC As Integer = &H02

        ''' <summary>
        ''' Eight fields filled by FromXmlString, each tied to one element name there and reset to
        ''' Nothing at the start of each call.
        ''' </summary>
        Friend MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        ''' <summary>
        ''' Key size in bytes, set by the constructors.
        ''' </summary>
        Friend KBDDFLNBGEKBFIPMEGDCIJDAIFALFGMIEPPE As Integer
    End Class
End Class
End Namespace
