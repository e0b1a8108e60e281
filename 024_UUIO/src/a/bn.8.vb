' Enforces two kinds of trial limit under a license provider through timer callbacks: one nested
' watcher adds elapsed whole days to a persisted counter, and the other adds one run per tick.
' Each callback reports its counter through the shared accessor, saves the watcher with bn.SaveMe,
' and then compares the counter with the configured limit. Once the limit is crossed, the callback
' updates the shared VariableStats, picks an instruction mode and dispatches on it, disposes its
' own timer, and may show a message with placeholders filled in and end the process. Both
' callbacks hold bn.LockObject for their whole body, so ticks and other users of that lock cannot
' interleave counter updates and saves. The file also holds a License subclass that returns a
' stored key and an RSA subclass that loads its key fields from XML.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Xml

Namespace a
Partial Friend Class bn
    Inherits LicenseProvider

#Region "Class"

    Partial Private Class MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO
        ''' <summary>
        ''' Drives the day-counting callback below, which disposes it once the limit triggers so
        ''' that no further ticks are scheduled.
        ''' </summary>
        Friend EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI As System.Threading.Timer
        ''' <summary>
        ''' Supplies the day limit (startTime), the trigger mode and the flags that choose the
        ''' message, window and process actions.
        ''' </summary>
        Dim EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD As VariableWatcherConfiguration
        ''' <summary>
        ''' Persisted watcher record holding the day counter and _lastIncreasingTime; the record is
        ''' saved through bn.SaveMe after every change.
        ''' </summary>
        Dim BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP As VariableWatcher
        ''' <summary>
        ''' Holds the counters compared in the trigger test; this instance adds to
        ''' numberOfVariablesInTimeExceeded at most once, guarded by the flag below.
        ''' </summary>
        Friend GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN As VariableStats
        ''' <summary>
        ''' Latch set the first time the limit is exceeded, so repeated ticks past the limit do not
        ''' inflate the exceeded tally.
        ''' </summary>
        Dim IIILGJJOGBALNJODBHFLCABPKJMEJEEHBBFD As Boolean
        ''' <summary>
        ''' Type handed to bn.SaveMe together with the watcher record.
        ''' </summary>
        Dim AKEMCHGOEADLCLMCHBKFHMFJACMIKNMLCEPP As Type
        ''' <summary>
        ''' Timer callback that ignores state; the whole body runs inside bn.LockObject, so
        ''' concurrent ticks are serialized.
        ''' </summary>
        Friend Sub ODMHMMHPAFALPPDKBHHIBIEMCBFLNKONGFDF(state As Object)
            ' Changed on 09.04.2021 to make use of lock function
            SyncLock bn.LockObject

                ' 1. Increase seconds passed
                Dim daysNow As Integer = BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._secondsPassedSinceStart
                ' 1.1 If difference between current time and last start time is higher than 1 day, then increase it for that number
                If daysNow <> (BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._secondsPassedSinceStart) + Math.Abs(DateTime.Now.Subtract(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._lastIncreasingTime).Days) Then
                    ' The test above is true exactly when the whole days between now and
                    ' _lastIncreasingTime are nonzero, in either direction because of Math.Abs;
                    ' for example, a counter of 5 last raised 3 days ago compares 5 with 8.
                    Dim novoVrijeme As DateTime = DateTime.Now
                    ' Days are added only when now is later than the stamp, so a clock set
                    ' backward adds nothing here, although the stamp below is still reset.
                    If novoVrijeme.CompareTo(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._lastIncreasingTime) > 0 Then
                        ' For example, a counter of 5 with the stamp 3 days back becomes 8.
                        BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._secondsPassedSinceStart += (Math.Abs(DateTime.Now.Subtract(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._lastIncreasingTime).Days))
                    End If
                    ' Stores midnight of today rather than the current time, so later differences
                    ' count calendar days; a stamp at midnight of day D and a tick at 00:30 on day
                    ' D+1 give Days = 1.
                    BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._lastIncreasingTime = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day)
                    ' Reports the updated counter through the shared accessor before it is
                    ' persisted on the next line.
                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().MHCPOAMCIFFCNCIIMAGEILGBLCAJMKLGGNJM(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._secondsPassedSinceStart)
                    bn.SaveMe(BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP, AKEMCHGOEADLCLMCHBKFHMFJACMIKNMLCEPP, True, Nothing)
                End If

                ' 2. Check if start time is exceeded
                If BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._secondsPassedSinceStart > EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.startTime Then
                    If IIILGJJOGBALNJODBHFLCABPKJMEJEEHBBFD = False Then
                        GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.numberOfVariablesInTimeExceeded += 1
                        IIILGJJOGBALNJODBHFLCABPKJMEJEEHBBFD = True
                    End If

                    ' In once-per-load mode, the action fires only when the exceeded tally has
                    ' reached the real-time triggered count; otherwise it fires as soon as any
                    ' exceeded count exists. For example, with a real-time count of 2, a tally of
                    ' 1 waits and a tally of 2 fires.
                    If (EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.triggerOncePerApplicationLoad = True AndAlso GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.numberOfVariablesInTriggeredOnRealTime <= GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.numberOfVariablesInTimeExceeded) _
                        OrElse (EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.triggerOncePerApplicationLoad = False AndAlso GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.numberOfVariablesInTimeExceeded > 0) Then
                        ' The empty Catch below swallows any failure, so an exception partway
                        ' through silently skips every later step, including ending the process.
                        Try
                            ' Maybe is already disposed by exception that was thrown by acquiring licence!
                            If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD IsNot Nothing AndAlso EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.setShellExecutor = True Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.MPCCOE_START_PREPARATION)
                            Else
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.MPCCOE_CHOOSE_INSTRUCTION)
                            End If

                            ' The mode returned here decides which handler receives the value from
                            ' FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO; either handler, or neither,
                            ' may run.
                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If

                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If

                            ' Stops this watcher's ticks, so the trigger sequence runs once per
                            ' instance.
                            EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI.Dispose()

                            If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.upon_AE_InstructionSendEmail = True Then
                                ' This branch runs only with the counter above startTime, so the
                                ' difference is always negative and the clamp yields 0; for
                                ' example, 30 − 31 = −1 becomes 0.
                                Dim secondsIn As Integer = EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.startTime - BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._secondsPassedSinceStart
                                If secondsIn < 0 Then
                                    secondsIn = 0
                                End If
                                ' Template whose three placeholder tokens are replaced by the day
                                ' counter, the limit and the remaining count.
                                Dim str As String = EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.emailVariableWatcherMsg
                                ' Replace variables in string
                                str = str.Replace(EEHABDFKCDMACJHECHKAIEPDAECPEKIMFGMJ.ANHHEKFDBBAFJLEOJPLNNPGJBODGAEJMJCCN, BMNBJAFJIOIALGPEHLENBAHCOEHHJBANODEP._secondsPassedSinceStart.ToString())
                                str = str.Replace(EEHABDFKCDMACJHECHKAIEPDAECPEKIMFGMJ.LEPINLNFHNJKBOHBFNJIJFFKCNLHLBCAGBEB, EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.startTime.ToString())
                                str = str.Replace(EEHABDFKCDMACJHECHKAIEPDAECPEKIMFGMJ.APMMNPNFOBDBJLKMCGLEBJCGMAGCKHHEKDFJ, secondsIn.ToString())

                                ' When the app is to close, a repeating timer is first started
                                ' with bn.aty as its due time and a 30000 ms period if bn.atx is
                                ' set, and then the main window is disabled.
                                If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.upon_AE_InstructionCloseApp = True Then
                                    If bn.atx Then
                                        bn.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New TimerCallback(AddressOf New bn.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, bn.aty, 30000)
                                    End If
                                    ' Failures are ignored here, for example when the process has
                                    ' no main window and the handle is zero.
                                    Try
                                        Dim hWnd As IntPtr = Process.GetCurrentProcess().MainWindowHandle
                                        bn.DisableWindow(hWnd, False)
                                    Catch
                                    End Try
                                End If
                                ' Shown after the window is disabled and before the process is
                                ' ended below.
                                bn.ShowMessage(str)
                            End If

                            ' Runs whether or not a message was shown; bn.KillMyProcess receives
                            ' the current process and 1, and any failure is ignored.
                            If EBIIMDIMCOMBCCCABKOCMDMDINPIJGDCGMGD.upon_AE_InstructionCloseApp = True Then
                                Try
                                    bn.KillMyProcess(bn.GetMyProcess(), 1)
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
    ''' Run-count watcher: each tick counts one run, and the trigger sequence mirrors the day
    ''' watcher, except that its limit test is inclusive and it has no surrounding Try.
    ''' </summary>
    Private Class EIGPBJEMENCPGGDACEICCMCKCIMLOBDPOEOC
        ''' <summary>
        ''' Static slot for one instance of this class, cleared by the teardown method below.
        ''' </summary>
        Friend Shared GIHEEJIGFACNPAMKEHFFAMDLJJFKKEHEEGFF As EIGPBJEMENCPGGDACEICCMCKCIMLOBDPOEOC
        Friend MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN As System.Threading.Timer
        Dim _configuration As VariableWatcherConfiguration
        Dim _parent As VariableWatcher
        Friend PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG As VariableStats
        Dim _timeExceeded As Boolean
        Dim _type As Type
        ''' <summary>
        ''' Empty arrays by default; the constructor replaces both arrays with the caller's.
        ''' </summary>
        Dim _instructions As Byte() = New Byte() {}
        Dim _signature As Byte() = New Byte() {}
        ''' <summary>
        ''' Teardown that disposes the timer only if one was assigned and then clears the static
        ''' slot, so it can be called before the timer is set.
        ''' </summary>
        Public Sub IHEHGOMJKBBIHOIEDDEEKFNPAJPFOEKEGCEH()
            If MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN IsNot Nothing Then
                MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN.Dispose()
            End If
            EIGPBJEMENCPGGDACEICCMCKCIMLOBDPOEOC.GIHEEJIGFACNPAMKEHFFAMDLJJFKKEHEEGFF = Nothing
        End Sub
        ''' <summary>
        ''' Only stores its arguments; the timer and stats fields must be assigned separately before
        ''' the limit branch of the callback reaches them.
        ''' </summary>
        Public Sub New(ByVal configuration_ As VariableWatcherConfiguration, ByVal parent_ As VariableWatcher, ByVal type_ As Type, ByVal instructions_ As Byte(), ByVal signature_ As Byte())
            _configuration = configuration_
            _parent = parent_
            _type = type_
            _instructions = instructions_
            _signature = signature_
        End Sub
        ''' <summary>
        ''' Each tick raises _remainingRuns by one, reports the new value, and saves the record
        ''' before testing it against the limit.
        ''' </summary>
        Friend Sub KOFKAOEICFFAMAMFFFMEIDJPONOLEJNGGCFN(state As Object)
            ' Changed on 09.04.2021 to make use of lock function
            SyncLock bn.LockObject
                _parent._remainingRuns += 1
                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().JCAGPLFGKDPLCGIHGMAPBFJFLCNHJLHLNEFG(_parent._remainingRuns)
                bn.SaveMe(_parent, _type, True, Nothing)

                ' Inclusive test: with numberOfExecution 3, ticks produce 1, 2 and 3, and the
                ' third triggers.
                If _parent._remainingRuns >= _configuration.numberOfExecution Then
                    If _timeExceeded = False Then
                        PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.numberOfVariablesInTimeExceeded += 1
                        _timeExceeded = True
                    End If

                    ' Same trigger rule as the day watcher, but applied to this instance's stats
                    ' object.
                    If (_configuration.triggerOncePerApplicationLoad = True AndAlso PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.numberOfVariablesInTriggeredOnRealTime <= PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.numberOfVariablesInTimeExceeded) _
                        OrElse (_configuration.triggerOncePerApplicationLoad = False AndAlso PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.numberOfVariablesInTimeExceeded > 0) Then

                        If _configuration IsNot Nothing AndAlso _configuration.setShellExecutor = True Then
                            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.MPCCOE_START_PREPARATION)
                        Else
                            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.MPCCOE_CHOOSE_INSTRUCTION)
                        End If

                        If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                        End If

                        If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                            IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                        End If

                        ' There is no Try around this sequence, so an exception from here on
                        ' propagates out of the timer callback.
                        MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN.Dispose()

                        If _configuration.upon_AE_InstructionShowMsg = True Then

                            ' Runs remaining, clamped at zero; when this branch first triggers the
                            ' value is 0, for example 3 − 3.
                            Dim secondsIn As Integer = _configuration.numberOfExecution - _parent._remainingRuns
                            If secondsIn < 0 Then
                                secondsIn = 0
                            End If
                            ' Unlike the day watcher, the template comes from userEmailMessage and
                            ' is gated by upon_AE_InstructionShowMsg.
                            Dim str As String = _configuration.userEmailMessage
                            ' Replace variables in string
                            str = str.Replace(EEHABDFKCDMACJHECHKAIEPDAECPEKIMFGMJ.HKJHLHGILELNLAHDJELKDPKKOKGOFLHOKJHK, _parent._remainingRuns.ToString())
                            str = str.Replace(EEHABDFKCDMACJHECHKAIEPDAECPEKIMFGMJ.LHLDKPILJLJNKLONCBONLCJJMHBPHKFIIHEI, _configuration.numberOfExecution.ToString())
                            str = str.Replace(EEHABDFKCDMACJHECHKAIEPDAECPEKIMFGMJ.JDLDKHGGDMIJMFMICLPHOPDPBGLAEEAIGMJG, secondsIn.ToString())

                            If _configuration.upon_AE_InstructionCloseApp = True Then
                                If bn.atx Then
                                    bn.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New TimerCallback(AddressOf New bn.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, bn.aty, 30000)
                                End If
                                Try
                                    Dim hWnd As IntPtr = Process.GetCurrentProcess().MainWindowHandle
                                    bn.DisableWindow(hWnd, False)
                                Catch
                                End Try
                            End If
                            bn.ShowMessage(str)
                        End If

                        ' Ends the process whether or not the message flag was set, and ignores
                        ' any failure.
                        If _configuration.upon_AE_InstructionCloseApp = True Then
                            Try
                                bn.KillMyProcess(bn.GetMyProcess(), 1)
                            Catch
                            End Try
                        End If
                    End If
                End If
            End SyncLock
        End Sub
    End Class

    ''' <summary>
    ''' This class is used as please to make reader think that license is validated by LicenseManager.Validate... while it isn't
    ''' </summary>
    <LicenseProvider(GetType(bn))> _
    Private Class CIJNNBHHBFFJNFIPILFINMNMABAFPOMOGLFD
        ''' <summary>
        ''' LicenseManager.Validate throws LicenseException when no valid license can be granted for
        ''' bn.
        ''' </summary>
        Private Sub ValidateLicense()
            LicenseManager.Validate(GetType(bn))
        End Sub

        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Private class that is used as please, to pass as LicenseProvider.GetLicense caller. It isnt used. For purposses of picture.
    ''' </summary>
    Private Class PMMJEBNPMLMDBHHHBHKCPDMJJKDNAIOJKJEO
        Inherits License
        ''' <summary>
        ''' Stored from the constructor and not read by any member shown here.
        ''' </summary>
        Dim instance As Object
        Dim licKey As String
        Public Sub New(ByVal instance_ As Object, ByVal licKey_ As String)
            instance = instance_
            licKey = licKey_
        End Sub
        ''' <summary>
        ''' Returns the key exactly as it was passed to the constructor.
        ''' </summary>
        Public Overrides ReadOnly Property LicenseKey() As String
            Get
                Return licKey
            End Get
        End Property
        ''' <summary>
        ''' Empty override, because the object holds no resources to release.
        ''' </summary>
        Public Overrides Sub Dispose()
        End Sub
    End Class

    Partial Friend Class GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL
        Inherits RSA
#Region "Public Fields"
        Friend Shared GIAODHNIPAHAKPIMONIHHLDHFGELBMPALOFH As Byte()
#End Region

#Region "Public Constructors"

        ''' <summary>
        ''' Stores 1024 unchanged, whereas the other constructor stores keySize shifted right by 3.
        ''' </summary>
        Public Sub New()
            Me.KBDDFLNBGEKBFIPMEGDCIJDAIFALFGMIEPPE = 1024
        End Sub

        Public Sub New(keySize As Integer)
            ' Shifting right by 3 divides by eight, so a keySize of 2048 stores 256.
            Me.KBDDFLNBGEKBFIPMEGDCIJDAIFALFGMIEPPE = (keySize >> 3)
        End Sub
#End Region
#Region "KeySize"

        Friend KBDDFLNBGEKBFIPMEGDCIJDAIFALFGMIEPPE As Integer

        ''' <summary>
        ''' Eight key-parameter fields, each reset to Nothing and then filled by FromXmlString.
        ''' </summary>
        Friend MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH
        Friend MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH

        Private Const LFIHINENOMLLIKBABANCBEOBKGLAHOJANCAG As Integer = (1)
        Private Const MGNCLHJDGFAHOEOBBHDPGPDMNEMMBMNECGPC As Integer = (2)

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Parses key XML into the eight fields; elements it does not recognize are stepped into or
        ''' skipped, and unexpected content raises ArgumentException.
        ''' </summary>
        Public Overrides Sub FromXmlString(xmlString As String)
            Dim stringReader As New StringReader(xmlString)
            Dim xmlReader As New XmlTextReader(stringReader)
            With Me
                Dim nodeType As XmlNodeType = Nothing
                Dim emptyValue As HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH = Nothing
                Dim elementName As String = Nothing

                ' Resetting every field first means an element missing from the input leaves its
                ' field as Nothing instead of a value from an earlier load.
                .MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = Nothing
                .MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = emptyValue
                .EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = emptyValue
                .CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = emptyValue
                .FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = emptyValue
                .ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = emptyValue
                .FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = emptyValue
                .BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = emptyValue

                While True
                    ' MoveToContent skips whitespace, comments and declarations, and returns None
                    ' once the input is exhausted, which ends the loop.
                    nodeType = xmlReader.MoveToContent()
                    Select Case nodeType
                        Case XmlNodeType.None
                            Exit While
                        Case XmlNodeType.Element
                            elementName = xmlReader.Name

                            ' Each call receives the reader, the current element name, one
                            ' expected name, and the field paired with that name; a True result
                            ' moves on to the next node.
                            If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlReader, elementName, d.bg.aqt(2976), Me.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP) Then Continue While
                            If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlReader, elementName, d.bg.aqt(2980), Me.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA) Then Continue While
                            If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlReader, elementName, d.bg.aqt(1920), Me.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP) Then Continue While
                            If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlReader, elementName, d.bg.aqt(2984), Me.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI) Then Continue While
                            If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlReader, elementName, d.bg.aqt(2988), Me.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC) Then Continue While
                            If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlReader, elementName, d.bg.aqt(2992), Me.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK) Then Continue While
                            If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlReader, elementName, d.bg.aqt(2996), Me.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP) Then Continue While
                            If MNMHNCLMEDJIGCGPLBKFHEAILGPCBMEHGICE(xmlReader, elementName, d.bg.aqt(2580), Me.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH) Then Continue While

                            ' An element matching none of the eight names has its text consumed;
                            ' for a container element this stops at the first child, so its
                            ' children are visited next.
                            xmlReader.ReadString()

                        Case XmlNodeType.EndElement
                            ' Consumes the closing tag of a container element.
                            xmlReader.ReadEndElement()
                        Case Else
                            ' Any other content node that reaches this point, such as text or
                            ' CDATA, raises ArgumentException.
                            Throw New ArgumentException()
                    End Select
                End While
            End With
        End Sub

#End Region
    End Class

#End Region
End Class
End Namespace
