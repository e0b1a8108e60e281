' Three nested checker classes each supply a timer callback that runs under the shared lock
' ca.dbz, moves a stored value forward and compares it with a setting. One compares a stored date,
' one a count of elapsed calendar days, and one a count of its own runs. Each checker that reaches
' its limit adds itself once to a counter on a ca.ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA object.
' When that counter meets the configured rule, the checker runs the same sequence: report a reason
' value, dispose a field, optionally fill in and show a message template, and optionally call
' ca.dfr.
Imports CalteNor
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace Global.a
    Partial Friend Class ca
        Inherits LicenseProvider

        Partial Private Class GDNDIOHAPBGHGMPLFEFIMBCKPJHIHAJIGNAB

            ''' <summary>
            ''' Timer callback, and timerState is not used. It first moves the stored date diw
            ''' forward to the current time and then runs the expiry sequence once diw has reached
            ''' dkx. Example: diw 10:00 and a clock at 10:05 give diw 10:05. If the clock later
            ''' reads 09:00, Compare is negative and diw stays 10:05, so a clock set back never
            ''' lowers it.
            ''' </summary>
            <MethodImpl(MethodImplOptions.NoInlining)> _
            Friend Sub MGCHEEPFCPLIGDBBPLLMHDFHJDPGHPLGJINH(ByVal timerState As Object)
                Dim message As String
                ' All three callbacks lock the same object, so their state updates and expiry
                ' sequences cannot interleave with each other, even when their timers fire on
                ' different thread-pool threads.
                SyncLock ca.dbz
                    Dim now As DateTime = DateTime.Now
                    ' diw is replaced and the state passed to ca.dfj only when the clock is at or
                    ' past diw. An earlier reading leaves both untouched.
                    If DateTime.Compare(now, GHLJIDPNGJNCHLCBPGHAHPKIMAJEHDKEECHH.diw) >= 0 Then
                        ' DateTime.Now is read again here, so the stored value can be slightly
                        ' later than the one just compared.
                        GHLJIDPNGJNCHLCBPGHAHPKIMAJEHDKEECHH.diw = DateTime.Now
                        ca.dfj(GHLJIDPNGJNCHLCBPGHAHPKIMAJEHDKEECHH, Me.LFDCCABDCDMBMFDNFCJGDKOMAKNAJNBFPFIH, True, Nothing)
                    End If
                    ' The test uses the stored diw, not the raw clock. Once diw passes dkx, this
                    ' branch is taken on every later tick.
                    If GHLJIDPNGJNCHLCBPGHAHPKIMAJEHDKEECHH.diw >= DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dkx Then
                        ' The flag lets this instance add to the counter only once, however many
                        ' ticks follow expiry.
                        If Not Me.ABGDCEMPKODGCJBMLPGPMCOCMKOBOFGABFEK Then
                            Me.BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                            Me.ABGDCEMPKODGCJBMLPGPMCOCMKOBOFGABFEK = True
                        End If
                        ' With dlh set, the sequence waits until the counter reaches
                        ' DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH. Without dlh, one expired checker
                        ' is enough. Example: dlh True and a threshold of 2. The first checker to
                        ' expire raises the counter to 1 and nothing happens. The second raises it
                        ' to 2 and runs the sequence, and the first checker also runs it on its
                        ' next tick.
                        If (DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dlh AndAlso Me.BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= Me.BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP) OrElse (Not DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dlh AndAlso Me.BMADKBLAFNEAGMMHJMEKPBBFHKFMNDGPNFMK.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0) Then
                            ' Any exception in the sequence is swallowed by the empty Catch,
                            ' ending that tick without a message.
                            Try
                                ' dki chooses which of the two reason values is reported.
                                If DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH IsNot Nothing AndAlso DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dki Then
                                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.CLHJND)
                                Else
                                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.ICHACK)
                                End If
                                ' The value returned here picks a follow-up. HDD and
                                ' ExternalAssembly each pass
                                ' FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO() to a different method,
                                ' and any other value skips both.
                                If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                                End If
                                If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                                End If
                                Me.EIPHFDMAPNMNDADLFMFFOJHKIGLLMDKNLKAJ.Dispose()
                                If DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dln Then
                                    ' dly is a template. Placeholders ca.cb.dia and ca.cb.dib
                                    ' become dkx and the current time, both formatted with the
                                    ' current culture's defaults.
                                    message = DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dly
                                    message = message.Replace(ca.cb.dia, DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dkx.ToString())
                                    message = message.Replace(ca.cb.dib, DateTime.Now.ToString())
                                    ' With dlk set, the repeating timer and ca.dfo run before the
                                    ' message is shown, and ca.dfr runs after it.
                                    If DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dlk Then
                                        If ca.ddc Then
                                            ' The timer fires after ca.ddd milliseconds and then
                                            ' every 30000 ms. Storing it in the shared field keeps
                                            ' it referenced so it keeps firing.
                                            ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, ca.ddd, 30000)
                                        End If
                                        Try
                                            ' MainWindowHandle is zero when the process has no
                                            ' main window. Errors are ignored so the message still
                                            ' shows.
                                            ca.dfo(Process.GetCurrentProcess().MainWindowHandle, False)
                                        Catch
                                        End Try
                                    End If
                                    ca.ShowMessage(message)
                                End If
                                ' This test is separate from dln, so ca.dfr runs even when no
                                ' message is configured. The callback then returns at once.
                                If DGGNIBPKNAPHNDLCJMHNEBNPAIIFBHOLPICH.dlk Then
                                    Try
                                        ca.dfr(ca.dfs(), 1)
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
        ''' Day-count checker. It holds the settings and state objects, the Type passed with the
        ''' state to ca.dfj, and two byte arrays that this code only stores. Its timer calls
        ''' ODMHMMHPAFALPPDKBHHIBIEMCBFLNKONGFDF.
        ''' </summary>
        Private Class MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO
            ''' <summary>
            ''' Static slot for a checker instance. BOKCECCEOBPFMGHPMGNOLHGAEPEDOAGJIJAJ sets it to
            ''' Nothing.
            ''' </summary>
            Friend Shared BBKDBEBGNANLMLIOJGIAJIKAIGHOELJBGJOB As MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO

            ''' <summary>
            ''' Timer driving the callback. It is disposed when the expiry sequence runs or by
            ''' BOKCECCEOBPFMGHPMGNOLHGAEPEDOAGJIJAJ.
            ''' </summary>
            Friend EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI As System.Threading.Timer

            Private trialSettings As cd

            Private trialState As cc

            ''' <summary>
            ''' Holds the counter this checker raises once and the threshold read when dlh is set.
            ''' </summary>
            Friend GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN As ca.ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA

            ''' <summary>
            ''' Set after this instance has added to that counter.
            ''' </summary>
            Private counted As Boolean

            Private stateType As Type

            Private primaryBytes As Byte()

            Private secondaryBytes As Byte()

            <MethodImpl(MethodImplOptions.NoInlining)> _
            Public Sub New(ByVal settings As cd, ByVal state As cc, ByVal valueType As Type, ByVal primary As Byte(), ByVal secondary As Byte())
                MyBase.New()
                ' These empty arrays are replaced at once by the arguments, which may be Nothing.
                primaryBytes = New Byte(-1) {}
                secondaryBytes = New Byte(-1) {}
                Me.trialSettings = settings
                Me.trialState = state
                Me.stateType = valueType
                Me.primaryBytes = primary
                secondaryBytes = secondary
            End Sub

            ''' <summary>
            ''' Disposes the timer only if one was assigned, then clears the static slot.
            ''' </summary>
            <MethodImpl(MethodImplOptions.NoInlining)> _
            Public Sub BOKCECCEOBPFMGHPMGNOLHGAEPEDOAGJIJAJ()
                If Me.EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI IsNot Nothing Then
                    Me.EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI.Dispose()
                End If
                MNCBDINJIGGJDJOPOOLNCCPEEJKAMNAMEOFO.BBKDBEBGNANLMLIOJGIAJIKAIGHOELJBGJOB = Nothing
            End Sub

            ''' <summary>
            ''' Timer callback. It adds the whole days elapsed since dix to djb, moves dix to
            ''' today's midnight, and runs the expiry sequence once djb exceeds dkv.
            ''' </summary>
            <MethodImpl(MethodImplOptions.NoInlining)> _
            Friend Sub ODMHMMHPAFALPPDKBHHIBIEMCBFLNKONGFDF(ByVal timerState As Object)
                Dim storedDays As Integer
                SyncLock ca.dbz
                    storedDays = Me.trialState.djb
                    ' The test reduces to whether the whole-day gap between now and dix is
                    ' non-zero. TimeSpan.Days truncates, so less than 24 hours changes nothing.
                    ' Example: dix day 1 00:00, djb 3, now day 3 15:00 gives Days 2, so djb
                    ' becomes 5 and dix becomes day 3 00:00.
                    If storedDays <> Me.trialState.djb + Math.Abs(Date.Now.Subtract(Me.trialState.dix).Days) Then
                        Dim currentTime As DateTime = DateTime.Now
                        ' Days are added only when the clock is ahead of dix. If it reads earlier,
                        ' djb is kept but dix still moves to today, and counting resumes from that
                        ' earlier date.
                        If currentTime.CompareTo(Me.trialState.dix) > 0 Then
                            Me.trialState.djb += Math.Abs(Date.Now.Subtract(Me.trialState.dix).Days)
                        End If
                        Dim yearSource As DateTime = DateTime.Now
                        ' Built from year, month and day only, so dix holds midnight. Leftover
                        ' hours are counted again from it.
                        Dim today As DateTime = New DateTime(yearSource.Year, DateTime.Now.Month, DateTime.Now.Day)
                        Me.trialState.dix = today
                        ' The new count is reported and the state passed to ca.dfj only when a
                        ' whole day has elapsed.
                        IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().MHCPOAMCIFFCNCIIMAGEILGBLCAJMKLGGNJM(Me.trialState.djb)
                        ca.dfj(Me.trialState, Me.stateType, True, Nothing)
                    End If
                    ' Strictly greater: with dkv 30, day 30 does not trigger but day 31 does.
                    If Me.trialState.djb > Me.trialSettings.dkv Then
                        If Not Me.counted Then
                            Me.GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                            Me.counted = True
                        End If
                        ' Same counter rule as the date checker: a threshold when dlh is set, any
                        ' count above zero otherwise.
                        If (Me.trialSettings.dlh AndAlso Me.GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= Me.GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP) OrElse (Not Me.trialSettings.dlh AndAlso Me.GDHMJPNDLDHBCHNFJHEBBAHKGAKBOCKKCCKN.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0) Then
                            Try
                                If Me.trialSettings IsNot Nothing AndAlso Me.trialSettings.dki Then
                                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.CLHJND)
                                Else
                                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.ICHACK)
                                End If
                                If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                                End If
                                If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                                End If
                                ' Disposing the timer stops further ticks of this callback after
                                ' the current one.
                                Me.EILBIIDPBLFEJMBNMFGAEJEOCHBIMJJKICNI.Dispose()
                                If Me.trialSettings.dlm Then
                                    ' Inside this branch djb exceeds dkv, so the difference is
                                    ' negative and the clamp always yields 0 here.
                                    Dim remaining As Integer = Me.trialSettings.dkv - Me.trialState.djb
                                    If remaining < 0 Then
                                        remaining = 0
                                    End If
                                    ' Placeholders cb.dhw, cb.dhz and cb.dhx become the day count,
                                    ' the limit and the remaining days.
                                    Dim message As String = Me.trialSettings.dlx
                                    message = message.Replace(cb.dhw, Me.trialState.djb.ToString())
                                    message = message.Replace(cb.dhz, Me.trialSettings.dkv.ToString())
                                    message = message.Replace(cb.dhx, remaining.ToString())
                                    If Me.trialSettings.dlk Then
                                        If ca.ddc Then
                                            ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, ca.ddd, 30000)
                                        End If
                                        Try
                                            ca.dfo(Process.GetCurrentProcess().MainWindowHandle, False)
                                        Catch
                                        End Try
                                    End If
                                    ca.ShowMessage(message)
                                End If
                                ' Runs whether or not a message was shown. Errors are ignored and
                                ' the callback returns.
                                If Me.trialSettings.dlk Then
                                    Try
                                        ca.dfr(ca.dfs(), 1)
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

        Partial Private Class EIGPBJEMENCPGGDACEICCMCKCIMLOBDPOEOC
            ''' <summary>
            ''' Run-count checker shaped like the day checker. This static slot is cleared by
            ''' IHEHGOMJKBBIHOIEDDEEKFNPAJPFOEKEGCEH.
            ''' </summary>
            Friend Shared GIHEEJIGFACNPAMKEHFFAMDLJJFKKEHEEGFF As EIGPBJEMENCPGGDACEICCMCKCIMLOBDPOEOC

            ''' <summary>
            ''' Timer driving KOFKAOEICFFAMAMFFFMEIDJPONOLEJNGGCFN. It is disposed when the expiry
            ''' sequence runs.
            ''' </summary>
            Friend MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN As System.Threading.Timer

            Private NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC As cd

            Private HHEJDKEANMFENMDBAAENOCLDBLMGPPHKIKED As cc

            Friend PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG As ca.ODDJMHEAHBEPHGLMHDHNMJGFEIBPANLBHODA

            ''' <summary>
            ''' Set once this instance has added to the counter on
            ''' PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.
            ''' </summary>
            Private CLNDIBGMLOCGGNMFMENLEJBNABGIIIOHCPNP As Boolean

            Private NBEPMEFNMJNIODMMICCDPCCBKKEGHFMICHLI As Type

            Private LKFELHLJLCLEFMFPKDFIEGFLCDGEPMOCLOEA As Byte()

            Private DMKMBIEIKOBMNDJINNPEKNCGPACGJMLHKFNN As Byte()

            ''' <summary>
            ''' Disposes the timer only if one was assigned, then clears the static slot.
            ''' </summary>
            <MethodImpl(MethodImplOptions.NoInlining)> _
            Public Sub IHEHGOMJKBBIHOIEDDEEKFNPAJPFOEKEGCEH()
                If Me.MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN IsNot Nothing Then
                    Me.MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN.Dispose()
                End If
                EIGPBJEMENCPGGDACEICCMCKCIMLOBDPOEOC.GIHEEJIGFACNPAMKEHFFAMDLJJFKKEHEEGFF = Nothing
            End Sub

            <MethodImpl(MethodImplOptions.NoInlining)> _
            Public Sub New(ByVal settings As cd, ByVal state As cc, ByVal valueType As Type, ByVal primary As Byte(), ByVal secondary As Byte())
                MyBase.New()
                ' Replaced at once by the constructor arguments.
                LKFELHLJLCLEFMFPKDFIEGFLCDGEPMOCLOEA = New Byte(-1) {}
                DMKMBIEIKOBMNDJINNPEKNCGPACGJMLHKFNN = New Byte(-1) {}
                NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC = settings
                HHEJDKEANMFENMDBAAENOCLDBLMGPPHKIKED = state
                NBEPMEFNMJNIODMMICCDPCCBKKEGHFMICHLI = valueType
                LKFELHLJLCLEFMFPKDFIEGFLCDGEPMOCLOEA = primary
                DMKMBIEIKOBMNDJINNPEKNCGPACGJMLHKFNN = secondary
            End Sub

            ''' <summary>
            ''' Timer callback that counts its own runs. Each tick adds 1 to dja, reports it and
            ''' passes the state to ca.dfj before comparing, so the count is passed on even on the
            ''' tick that triggers expiry. Example: dld 100 and dja 99 before a tick gives 100,
            ''' which meets the &gt;= test.
            ''' </summary>
            <MethodImpl(MethodImplOptions.NoInlining)> _
            Friend Sub KOFKAOEICFFAMAMFFFMEIDJPONOLEJNGGCFN(ByVal timerState As Object)
                SyncLock ca.dbz
                    Me.HHEJDKEANMFENMDBAAENOCLDBLMGPPHKIKED.dja += 1
                    IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().JCAGPLFGKDPLCGIHGMAPBFJFLCNHJLHLNEFG(Me.HHEJDKEANMFENMDBAAENOCLDBLMGPPHKIKED.dja)
                    ca.dfj(Me.HHEJDKEANMFENMDBAAENOCLDBLMGPPHKIKED, Me.NBEPMEFNMJNIODMMICCDPCCBKKEGHFMICHLI, True, Nothing)
                    ' Uses >=, unlike the day checker's strict test, so the run that reaches dld
                    ' triggers.
                    If Me.HHEJDKEANMFENMDBAAENOCLDBLMGPPHKIKED.dja >= Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dld Then
                        If Not Me.CLNDIBGMLOCGGNMFMENLEJBNABGIIIOHCPNP Then
                            Me.PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP += 1
                            Me.CLNDIBGMLOCGGNMFMENLEJBNABGIIIOHCPNP = True
                        End If
                        ' Same counter rule as the other checkers. No Try surrounds this sequence,
                        ' so an exception from these calls leaves the callback.
                        If (Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dlh AndAlso Me.PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.DLOIOOEPPIAPECGHKKAAPKDFEAFJPIKJCLEH <= Me.PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP) OrElse (Not Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dlh AndAlso Me.PJMCKAIBCJNMMCONMDJMKMEMIHEOFCKLDNKG.LEBBIPNPFALPNPNKFOKMPPAGGBLNGJGJELAP > 0) Then
                            If Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC IsNot Nothing AndAlso Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dki Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.CLHJND)
                            Else
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FHOENKMDFKBMEICGDAMCHGGCFAPHBIPHDJAN(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.ICHACK)
                            End If
                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.HDD Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HBKJPDKEMIGGOHDDPFKEFCKDBAGCEPFELEDE(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If
                            If IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().IHDFHFIGEGOHOHJEPJDBJPJPECGCHLGKKMLM() = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.GDMHPLOKOMCOFONNMCAOCHOJEIKPFFBLDDOI.ExternalAssembly Then
                                IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().HNLBBCFHAAEPHHHKOEHDDFGDIKDMKBKAFPAI(IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.FMKIKIGMHBFPKCOHEPLEABAPDLBMDIBNIAII().FJDCFMKGDFEBIJACHKHANJOBGNLEDIHOJGAO())
                            End If
                            Me.MEHKOGAPOKIKLJKOEINCDKLLLFBCJPKLCELN.Dispose()
                            If Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dls Then
                                ' dja is at least dld here, so remaining always clamps to 0.
                                Dim remaining As Integer = Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dld - Me.HHEJDKEANMFENMDBAAENOCLDBLMGPPHKIKED.dja
                                If remaining < 0 Then
                                    remaining = 0
                                End If
                                ' dmc is the template. cb.dig, cb.dih and cb.dhy become the run
                                ' count, the limit and the remaining runs.
                                Dim message As String = Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dmc
                                message = message.Replace(cb.dig, Me.HHEJDKEANMFENMDBAAENOCLDBLMGPPHKIKED.dja.ToString())
                                message = message.Replace(cb.dih, Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dld.ToString())
                                message = message.Replace(cb.dhy, remaining.ToString())
                                If Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dlk Then
                                    If ca.ddc Then
                                        ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ca.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ().PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, ca.ddd, 30000)
                                    End If
                                    Try
                                        ca.dfo(Process.GetCurrentProcess().MainWindowHandle, False)
                                    Catch
                                    End Try
                                End If
                                ca.ShowMessage(message)
                            End If
                            ' Runs whether or not a message was shown, with errors ignored.
                            ' Nothing follows in the method, so no Return is needed.
                            If Me.NDGAKEJPIIAOFIMMFCBBIJHHKEBEGAFLLJCC.dlk Then
                                Try
                                    ca.dfr(ca.dfs(), 1)
                                Catch
                                End Try
                            End If
                        End If
                    End If
                End SyncLock
            End Sub
        End Class
    End Class
End Namespace
