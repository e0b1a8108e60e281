' Provides a seeded xorshift128 random generator together with shared routines that load,
' regenerate and persist license values, check a 29-character machine string against a stored one,
' and validate with a server. Both validation paths send an 8-byte random nonce, require the reply
' to echo it, and read a GUID and two intervals from the reply. On success they replace the single
' shared session object and start its periodic timer. On failure they set the ByRef result and may
' show a message through ShowConnectionError or CloseLibrary. Watchdog, process-exit and one-time
' event handlers share state through the Shared fields.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace a
    Partial Friend Class bn
        Inherits LicenseProvider

        Private atb As UInteger ' RNG state.
        ''' <summary>
        ''' atc, atd and ate complete the four-word state with atb; every generator step shifts the
        ''' words down one place and writes the new word to ate, which is what the callers read.
        ''' </summary>
        Private atc As UInteger
        Private atd As UInteger
        Private ate As UInteger
        Private atf As UInteger ' State for the Boolean generator.
        ''' <summary>
        ''' ath and ati are passed as the extra arguments of every bp.bae call here, so license text
        ''' from the registry and from files is parsed with the same pair.
        ''' </summary>
        Friend Shared ath As Byte()
        Friend Shared ati As Byte()
        ''' <summary>
        ''' Time of the previous watchdog tick; OnWatchdogElapsed compares each tick with it and
        ''' then overwrites it.
        ''' </summary>
        Private Shared atm As DateTime
        ''' <summary>
        ''' Set once the ProcessExit handler is attached, so IsFileStreamValidWCF never adds it a
        ''' second time.
        ''' </summary>
        Private Shared ato As Boolean
        ''' <summary>
        ''' atp, atq and atr hold the three backslash-separated parts of the stored value, and ats
        ''' its Base64 companion; InitailizeLibrary fills them from the loaded license or
        ''' regenerates them.
        ''' </summary>
        Private Shared atp As String
        Private Shared atq As String
        Private Shared atr As String
        Private Shared ats As String
        ''' <summary>
        ''' Marks that InitailizeLibrary has run; later calls do work only when bool_adjust_lpn is
        ''' set.
        ''' </summary>
        Private Shared att As Boolean
        ''' <summary>
        ''' Ensures the 500 ms timer and the OnLibraryEvent subscription are created at most once.
        ''' </summary>
        Private Shared atu As Boolean
        ''' <summary>
        ''' Lock object guarding the one-time timer and event setup in InitailizeLibrary.
        ''' </summary>
        Private Shared atv As Object
        Private Shared atw As Boolean
        ''' <summary>
        ''' atx decides whether the error handlers start the 30-second periodic timer, and aty is
        ''' that timer's initial delay in milliseconds.
        ''' </summary>
        Friend Shared atx As Boolean
        Friend Shared aty As Integer
        ''' <summary>
        ''' Value keys: ReadLicenses reads auc only when trials are allowed and always reads aub,
        ''' and ReadLicenseFromFiles falls back to aub when no key is given.
        ''' </summary>
        Friend Shared aub As String
        Friend Shared auc As String
        ''' <summary>
        ''' aud, auf and aup are fallback sources for ats, tried in the order auf, aup, aud.
        ''' </summary>
        Private Shared aud As String
        Private Shared auf As String
        Private Shared aup As String

        ''' <summary>
        ''' Performs one xorshift128 step and scales the low 31 bits of the new word into [0, max).
        ''' Example: a masked word of 1073741824 gives 0.5, and with max 10 that yields 5. A max of
        ''' 0 always gives 0, and a negative max throws before the state moves.
        ''' </summary>
        Friend Function RandomInteger(ByVal max As Integer) As Integer
            If max < 0 Then
                Throw New Exception(d.bg.aqt(2216) & max.ToString() & d.bg.aqt(2220))
            End If

            ' This four-line state update is repeated in every generator method; all copies must
            ' stay identical or the methods would draw from different sequences.
            Dim t As UInteger = atb Xor (atb << 11)

            atb = atc
            atc = atd
            atd = ate
            ate = ate Xor (ate >> 19) Xor (t Xor (t >> 8))

            ' Any value from 0 to 2147483647 times this factor is below 1, so the truncated result
            ' stays strictly below max.
            Return CInt(Fix(4.656612873077393E-10 * CInt(ate And &H7FFFFFFFUI) * max))
        End Function

        ''' <summary>
        ''' Delegates to InclusiveRange and returns max for any result outside [min, max]. Because
        ''' of the scaling there, normal results fall in [min, max), and min = max returns min.
        ''' </summary>
        Friend Function RandomInteger(ByVal min As Integer, ByVal max As Integer) As Integer
            Dim result As Integer = InclusiveRange(min, max)

            If result < min OrElse result > max Then
                Return max
            End If

            Return result
        End Function

        ''' <summary>
        ''' Throws when min &gt; max. Otherwise it advances the state like the other methods, but
        ''' computes the range before finishing the step.
        ''' </summary>
        Private Function InclusiveRange(ByVal min As Integer, ByVal max As Integer) As Integer
            If min > max Then
                Throw New Exception(d.bg.aqt(2224))
            End If

            Dim t As UInteger = atb Xor (atb << 11)

            atb = atc
            atc = atd
            atd = ate

            ' Example: min 3 and max 7 give a range of 4; a masked word of 1073741824 then gives 3
            ' + Fix(0.5 * 4) = 5.
            Dim range As Integer = max - min

            ' When the Integer range is negative, the span is taken as a Long difference and
            ' scaled by the full unsigned 32-bit word. This factor keeps the word's fraction below
            ' 1.
            If range < 0 Then
                ate = ate Xor (ate >> 19) Xor (t Xor (t >> 8))
                Return min + CInt(Fix(2.3283064365386963E-10 * ate * (CLng(max) - CLng(min))))
            End If

            ate = ate Xor (ate >> 19) Xor (t Xor (t >> 8))
            Return min + CInt(Fix(4.656612873077393E-10 * CInt(ate And &H7FFFFFFFUI) * range))
        End Function

        ''' <summary>
        ''' Returns a Double in [0, 1) from the low 31 bits of one new word; for example, 1073741824
        ''' gives 0.5.
        ''' </summary>
        Friend Function RandomDouble() As Double
            Dim t As UInteger = atb Xor (atb << 11)

            atb = atc
            atc = atd
            atd = ate
            ate = ate Xor (ate >> 19) Xor (t Xor (t >> 8))

            Return 4.656612873077393E-10 * CInt(ate And &H7FFFFFFFUI)
        End Function

        ''' <summary>
        ''' Fills x with generator output, four bytes per step with the low-order byte first. It
        ''' works on local copies of the state and stores them back at the end, so the state
        ''' advances once per started group of four bytes. Example: length 10 runs the loop at i = 0
        ''' and 4, then one tail step writes bytes 8 and 9, for 3 steps in all. An empty array
        ''' leaves the state unchanged.
        ''' </summary>
        Friend Sub RandomBytes(ByVal x As Byte())
            Dim a As UInteger = atb
            Dim b As UInteger = atc
            Dim c As UInteger = atd
            Dim d As UInteger = ate

            Dim i As Integer = 0
            Dim t As UInteger
            ' The loop runs only while i + 3 < length, so each pass has room for all four bytes.
            Dim a3 As Integer = x.Length - 3

            While i < a3
                t = a Xor (a << 11)
                a = b
                b = c
                c = d
                d = d Xor (d >> 19) Xor (t Xor (t >> 8))
                x(i) = CByte(d And &HFFUI)
                i += 1
                x(i) = CByte((d >> 8) And &HFFUI)
                i += 1
                x(i) = CByte((d >> 16) And &HFFUI)
                i += 1
                x(i) = CByte((d >> 24) And &HFFUI)
                i += 1
            End While

            ' Fewer than four bytes remain here; one extra step supplies them, and its unused
            ' high-order bytes are dropped.
            If i < x.Length Then
                t = a Xor (a << 11)
                a = b
                b = c
                c = d
                d = d Xor (d >> 19) Xor (t Xor (t >> 8))
                x(i) = CByte(d And &HFFUI)
                i += 1

                If i < x.Length Then
                    x(i) = CByte((d >> 8) And &HFFUI)
                    i += 1

                    If i < x.Length Then
                        x(i) = CByte((d >> 16) And &HFFUI)
                        i += 1

                        If i < x.Length Then
                            x(i) = CByte((d >> 24) And &HFFUI)
                        End If
                    End If
                End If
            End If

            ' Until this point the fields still hold the old state, so nothing else sees a
            ' half-advanced generator.
            atb = a
            atc = b
            atd = c
            ate = d
        End Sub

        ''' <summary>
        ''' Returns the whole new 32-bit word.
        ''' </summary>
        Friend Function NextUInt32() As UInteger
            Dim t As UInteger = atb Xor (atb << 11)

            atb = atc
            atc = atd
            atd = ate
            ate = ate Xor (ate >> 19) Xor (t Xor (t >> 8))

            Return ate
        End Function

        ''' <summary>
        ''' Clears the top bit, so the result is 0 to 2147483647.
        ''' </summary>
        Friend Function NextPositiveInteger() As Integer
            Dim t As UInteger = atb Xor (atb << 11)

            atb = atc
            atc = atd
            atd = ate
            ate = ate Xor (ate >> 19) Xor (t Xor (t >> 8))

            Return CInt(ate And &H7FFFFFFFUI)
        End Function

        ''' <summary>
        ''' Draws one word and hands out its bits one per call, from bit 31 down to bit 0, with atg
        ''' as the mask of the current bit. When the mask has reached 1, the next call draws a fresh
        ''' word, so one step serves 32 calls. Returns True when the selected bit is 0.
        ''' </summary>
        Friend Function NextBoolean() As Boolean
            If atg = 1UI Then
                Dim t As UInteger = atb Xor (atb << 11)

                atb = atc
                atc = atd
                atd = ate
                ate = ate Xor (ate >> 19) Xor (t Xor (t >> 8))
                atf = ate

                atg = &H80000000UI

                Return (atf And atg) = 0UI
            End If

            ' Moves the mask to the next lower bit of the same word without advancing the
            ' generator.
            atg = atg >> 1
            Return (atf And atg) = 0UI
        End Function

        Private Sub Reserved()
        End Sub

        ''' <summary>
        ''' Matches the System.Timers.Timer Elapsed signature. File times count 100 ns units, so
        ''' 10000000 is one second: a tick within one second of the previous tick, in either
        ''' direction, calls awm(awn(), 1). atm is updated on every tick, so consecutive ticks are
        ''' compared.
        ''' </summary>
        Private Shared Sub OnWatchdogElapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
            If Math.Abs(DateTime.Now.ToFileTimeUtc() - atm.ToFileTimeUtc()) < 10000000L Then
                awm(awn(), 1)
            End If

            atm = DateTime.Now
        End Sub

        ''' <summary>
        ''' Compares two byte ranges for equality. It returns False before comparing if either range
        ''' runs past the end of its array, and a length of 0 returns True. Here it checks the
        ''' 8-byte nonce that the server echoes at offset 1 of the reply block.
        ''' </summary>
        Private Shared Function CheckFileValidation(ByVal data_input As Byte(), ByVal valid_data As Byte(), ByVal data_input_start As Integer, ByVal valid_data_start As Integer, ByVal length_check As Integer) As Boolean
            If data_input_start + length_check > data_input.Length Then
                Return False
            End If

            If valid_data_start + length_check > valid_data.Length Then
                Return False
            End If

            For i As Integer = 0 To length_check - 1
                If Not data_input(data_input_start + i) = valid_data(valid_data_start + i) Then
                    Return False
                End If
            Next

            Return True
        End Function

        ''' <summary>
        ''' Uses the flags of error_obj. bcp decides whether message bda is shown. bcf adds, before
        ''' the message, an optional timer start and an awj call on the main window handle, and
        ''' after it an awm(awn(), 1) call, which runs even when no message is shown. Exceptions
        ''' from awj and awm are swallowed.
        ''' </summary>
        Private Shared Sub ShowConnectionError(ByVal error_obj As bq)
            If error_obj.bcp Then
                Dim message As String = error_obj.bda
                If error_obj.bcf Then
                    If atx Then
                        ' The timer is created before the message is shown, with aty ms delay and
                        ' a 30000 ms period, and kept in a shared field so it stays referenced.
                        bn.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf (New bn.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ()).PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, aty, 30000)
                    End If

                    Try
                        awj(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, False)
                    Catch
                    End Try
                End If

                ShowMessage(message)
            End If

            ' This check does not depend on bcp, so a set bcf always reaches awm.
            If error_obj.bcf Then
                Try
                    awm(awn(), 1)
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Follows the same sequence as ShowConnectionError but is driven by bcr and message bdc.
        ''' The validators use it when the server reports status 1 or the reply block carries a
        ''' nonzero status.
        ''' </summary>
        Private Shared Sub CloseLibrary(ByVal error_obj As bq)
            If error_obj.bcr Then
                Dim message As String = error_obj.bdc
                If error_obj.bcf Then
                    If atx Then
                        bn.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ.BKMHCBFBNOBKGALAOLBHDBHOGGEMGJEMBBDL = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf (New bn.PBPLEKGLMBIOOAEJGHNHMBOLOLOACEEOCEMJ()).PCCOHNLDJGCKCNPFAHHJBDKLOILGHHPAPJJE), Nothing, aty, 30000)
                    End If

                    Try
                        awj(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, False)
                    Catch
                    End Try
                End If

                ShowMessage(message)
            End If

            If error_obj.bcf Then
                Try
                    awm(awn(), 1)
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Returns True only when the reply decrypts, passes current_object.bdj, has status 0 and
        ''' echoes the nonce; it then replaces the shared session and starts its timer. Every
        ''' failure sets result, shows a message unless skip_error_message is set, and returns
        ''' False. On success result is left as the caller passed it.
        ''' </summary>
        Friend Shared Function IsFileStreamValid(ByVal aes_key As Byte(), ByVal aes_iv As Byte(), ByVal file_data As Byte(), ByVal valid_object As bq, ByVal current_object As bq, ByRef result As IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ, ByVal skip_error_message As Boolean) As Boolean
            Try
                ' A fresh 8-byte nonce per request; a reply whose block does not echo these bytes
                ' fails at CheckFileValidation.
                Dim rd As RandomNumberGenerator = RandomNumberGenerator.Create()
                Dim rd_number_bytes(7) As Byte
                rd.GetBytes(rd_number_bytes)
                Dim rd_id As ULong = BitConverter.ToUInt64(rd_number_bytes, 0)
                Dim machine_name_byte As Byte() = Encoding.Unicode.GetBytes(awv(True, True, True, True, True, True, True))
                Dim file_data_length_bytes As Byte() = BitConverter.GetBytes(file_data.Length)
                ' Request layout: byte 0 is 0, bytes 1-8 the nonce, byte 9 the string byte count,
                ' bytes 10-13 the data length, then the UTF-16 string, then file_data. The VB
                ' upper bound makes the length 14 + m + f; for example, m = 10 and f = 100 give
                ' 124 bytes, with file_data starting at 24.
                Dim validate_file_request_data(13 + machine_name_byte.Length + file_data.Length) As Byte
                validate_file_request_data(0) = 0
                Array.Copy(rd_number_bytes, 0, validate_file_request_data, 1, 8)
                ' Convert.ToByte throws for a string longer than 255 bytes, which ends in the
                ' Catch as a connection error.
                validate_file_request_data(9) = Convert.ToByte(machine_name_byte.Length)
                Array.Copy(file_data_length_bytes, 0, validate_file_request_data, 10, 4)
                Array.Copy(machine_name_byte, 0, validate_file_request_data, 14, machine_name_byte.Length)
                Array.Copy(file_data, 0, validate_file_request_data, 14 + machine_name_byte.Length, file_data.Length)
                Dim request_client As New bn.br(valid_object.bat)
                Dim response As Byte() = request_client.bdu(validate_file_request_data)

                ' The status byte is read from the raw reply before decryption; any other
                ' non-empty reply goes on to be decrypted.
                If Not response Is Nothing AndAlso Not response.Length = 0 AndAlso response(0) = 1 Then ' server set KB running
                    result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.MINDOFHFOJCJMLGIBBII
                    If skip_error_message = False Then
                        CloseLibrary(current_object)
                    End If

                    Return False
                ElseIf response Is Nothing OrElse response.Length = 0 Then ' server response error
                    result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EFBMOODKCHFGDFFEPGDI
                    If skip_error_message = False Then
                        ShowConnectionError(current_object)
                    End If

                    Return False
                End If

                ' Decrypts in CBC mode with the caller's key and IV. FlushFinalBlock must run
                ' before ToArray so that the last block is written. A reply that does not decrypt
                ' throws into the Catch.
                Dim decrypt_data(-1) As Byte
                Dim aes As SymmetricAlgorithm = d.bg.aqp()
                aes.Mode = CipherMode.CBC
                Dim decryptor As ICryptoTransform = aes.CreateDecryptor(aes_key, aes_iv)
                Dim ms As New MemoryStream
                Dim enc_stream As New CryptoStream(ms, decryptor, CryptoStreamMode.Write)
                enc_stream.Write(response, 0, response.Length)
                enc_stream.FlushFinalBlock()
                decrypt_data = ms.ToArray
                ms.Close()
                enc_stream.Close()

                If current_object.bdj(decrypt_data) Then
                    Dim stream As New MemoryStream(decrypt_data)
                    Dim stream_reader As New BinaryReader(stream)
                    stream.Position = 0
                    ' Decrypted layout: an Int32 length, a first block of that length, and the
                    ' rest as the second block. Example: 100 bytes with a prefix of 60 leave 100 -
                    ' 4 - 60 = 36 bytes.
                    Dim first_block As Byte() = stream_reader.ReadBytes(stream_reader.ReadInt32)
                    Dim second_block As Byte() = stream_reader.ReadBytes(CInt(stream.Length - 4 - first_block.Length))
                    stream_reader.Close()

                    ' Second block: byte 0 is the status (0 means accepted), bytes 1-8 the nonce
                    ' echo, 9-24 a GUID, 25-28 and 29-32 the two intervals. A block shorter than
                    ' 33 bytes throws in ToInt32 and reaches the Catch.
                    If second_block.Length > 0 AndAlso second_block(0) = 0 Then
                        If CheckFileValidation(rd_number_bytes, second_block, 0, 1, 8) Then
                            Dim guid_bytes(15) As Byte
                            Array.Copy(second_block, 9, guid_bytes, 0, 16)
                            Dim guid_value As New Guid(guid_bytes)

                            Dim _check_interval_offline As Integer = BitConverter.ToInt32(second_block, 25)
                            Dim _check_interval_online As Integer = BitConverter.ToInt32(second_block, 29)

                            ' Only one session exists at a time; the previous one gets its GFCK...
                            ' call before being replaced.
                            If bn.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI IsNot Nothing Then
                                bn.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI.GFCKEOLPMPCIBGBAFJGJANDPHOHILHJCAJLO()
                            End If

                            bn.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI = New bn.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ(rd_id, machine_name_byte, guid_value, _check_interval_offline, valid_object.bat, _check_interval_online, current_object)
                            ' The online interval is in seconds; for example, 60 gives a first
                            ' callback after 60000 ms and then one every 60000 ms. The offline
                            ' interval only goes to the constructor.
                            bn.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI.OGIEBGIGPJAGOCKBPJIIDBNHHHMKFCMCFIKE = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf bn.MGFNGCNMMBKNCIGPHKIBMHNAIHPDEDPAJAMJ.BICKCNIBHKCPECJMHFPADDEGCIABEJOFDPGI.FNJHDEDLANNCLPDEIBDNCDHIPBLFEGINHLHJ), Nothing, _check_interval_online * 1000, _check_interval_online * 1000)

                            Return True
                        Else
                            result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EFBMOODKCHFGDFFEPGDI
                            If skip_error_message = False Then
                                ShowConnectionError(current_object)
                            End If

                            Return False
                        End If
                    Else
                        result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.MINDOFHFOJCJMLGIBBII
                        If skip_error_message = False Then
                            CloseLibrary(current_object)
                        End If

                        Return False
                    End If
                Else
                    result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EFBMOODKCHFGDFFEPGDI
                    If skip_error_message = False Then
                        ShowConnectionError(current_object)
                    End If

                    Return False
                End If
            Catch
                result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EFBMOODKCHFGDFFEPGDI

                If skip_error_message = False Then
                    ShowConnectionError(current_object)
                End If

                Return False
            End Try
        End Function

        ''' <summary>
        ''' At process exit, runs the current WCF session's timer callback with True; exceptions are
        ''' swallowed because the process is already shutting down.
        ''' </summary>
        Private Shared Sub OnProcessExit(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If Not bn.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP Is Nothing Then
                    bn.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP.KCMHGPOFJPBIGJEKCANGPLGJPEJLBJPHEBOD(True)
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Same flow as IsFileStreamValid, but over a WCF NetTcp channel to valid_object.bau. The
        ''' request carries two length-prefixed strings and no file data. The reply is not
        ''' decrypted; it is checked by bq.bdl before the same block parsing.
        ''' </summary>
        Friend Shared Function IsFileStreamValidWCF(ByVal aes_key As Byte(), ByVal aes_iv As Byte(), ByVal valid_object As bq, ByVal current_object As bq, ByRef result As IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ, ByVal skip_error_message As Boolean) As Boolean
            Try
                ' Attaches the exit handler only on the first call, so OnProcessExit runs once at
                ' shutdown.
                If Not ato Then
                    ato = True
                    AddHandler AppDomain.CurrentDomain.ProcessExit, New EventHandler(AddressOf OnProcessExit)
                End If

                Dim rd As RandomNumberGenerator = RandomNumberGenerator.Create()
                Dim rd_number_bytes(7) As Byte
                rd.GetBytes(rd_number_bytes)
                Dim rd_id As ULong = BitConverter.ToUInt64(rd_number_bytes, 0)
                Dim key_bytes As Byte() = Encoding.Unicode.GetBytes(awv(True, True, True, True, True, True, True))
                Dim machine_name_byte As Byte() = Encoding.Unicode.GetBytes(System.Environment.MachineName)
                ' Layout: byte 0 is 0, 1-8 the nonce, 9 the key byte count k, then the key bytes,
                ' then the name byte count, then the name bytes, for 11 + k + m bytes. Example: k
                ' = 58 and m = 14 give 83 bytes, with the name at 69.
                Dim validate_file_request_data(10 + key_bytes.Length + machine_name_byte.Length) As Byte
                validate_file_request_data(0) = 0
                Array.Copy(rd_number_bytes, 0, validate_file_request_data, 1, 8)
                validate_file_request_data(9) = Convert.ToByte(key_bytes.Length)
                Array.Copy(key_bytes, 0, validate_file_request_data, 10, key_bytes.Length)
                validate_file_request_data(10 + key_bytes.Length) = Convert.ToByte(machine_name_byte.Length)
                Array.Copy(machine_name_byte, 0, validate_file_request_data, 11 + key_bytes.Length, machine_name_byte.Length)
                Dim endpoint_response_service As New System.ServiceModel.EndpointAddress(New Uri(valid_object.bau), New System.ServiceModel.Channels.AddressHeader() {})
                ' The channel and its factory are handed to the new session object on success, so
                ' they stay open after this method returns.
                Dim channel_factory_response_service As New System.ServiceModel.ChannelFactory(Of hKbV0NIkrxmjDtgaD7cJbeLP)(New System.ServiceModel.NetTcpBinding(), endpoint_response_service)
                Dim channel_response_service As hKbV0NIkrxmjDtgaD7cJbeLP = channel_factory_response_service.CreateChannel()
                Dim response As Byte() = channel_response_service.EIGwTGOrLkVIf0FnPhJw9iR(validate_file_request_data)

                If Not response Is Nothing AndAlso response.Length > 0 AndAlso response(0) = 1 Then ' server set KB running
                    result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.MINDOFHFOJCJMLGIBBII
                    If skip_error_message = False Then
                        CloseLibrary(current_object)
                    End If

                    Return False
                ElseIf response Is Nothing OrElse response.Length = 0 Then ' server response error
                    result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EFBMOODKCHFGDFFEPGDI
                    If skip_error_message = False Then
                        ShowConnectionError(current_object)
                    End If

                    Return False
                End If

                Dim decrypt_data As Byte() = response

                If bq.bdl(decrypt_data) Then
                    Dim stream As New MemoryStream(decrypt_data)
                    Dim stream_reader As New BinaryReader(stream)
                    stream.Position = 0
                    Dim first_block As Byte() = stream_reader.ReadBytes(stream_reader.ReadInt32)
                    Dim second_block As Byte() = stream_reader.ReadBytes(CInt(stream.Length - 4 - first_block.Length))
                    stream_reader.Close()

                    If second_block.Length > 0 AndAlso second_block(0) = 0 Then
                        If CheckFileValidation(rd_number_bytes, second_block, 0, 1, 8) Then
                            Dim guid_bytes(15) As Byte
                            Array.Copy(second_block, 9, guid_bytes, 0, 16)
                            Dim guid_value As New Guid(guid_bytes)

                            Dim _check_interval_offline As Integer = BitConverter.ToInt32(second_block, 25)
                            Dim _check_interval_online As Integer = BitConverter.ToInt32(second_block, 29)

                            ' The previous session gets its MNEN... call before the new one
                            ' replaces it.
                            If bn.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP IsNot Nothing Then
                                bn.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP.MNENCLHJBAHOOHDBOOKFHCAPLEKMFGPJNNCJ()
                            End If

                            bn.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP = New bn.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG(rd_id, key_bytes, guid_value, _check_interval_offline, valid_object.bau, _check_interval_online, current_object, channel_response_service, channel_factory_response_service)
                            ' The timer callback is the same method OnProcessExit calls with True.
                            bn.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP.OGDBCNHAJKBNFDBJINMPJDNILGPNCLMMMEEA = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf bn.NNOBDDJBOKKJEGJBIECENPCBFODLKEOJHEPG.ELPBDOFEEONOOAPEHGJBACHBICCMAMBCKCOP.KCMHGPOFJPBIGJEKCANGPLGJPEJLBJPHEBOD), Nothing, _check_interval_online * 1000, _check_interval_online * 1000)

                            Return True
                        Else
                            result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EFBMOODKCHFGDFFEPGDI
                            If skip_error_message = False Then
                                ShowConnectionError(current_object)
                            End If

                            Return False
                        End If
                    Else
                        result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.MINDOFHFOJCJMLGIBBII
                        If skip_error_message = False Then
                            CloseLibrary(current_object)
                        End If

                        Return False
                    End If
                Else
                    result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EFBMOODKCHFGDFFEPGDI
                    If skip_error_message = False Then
                        ShowConnectionError(current_object)
                    End If

                    Return False
                End If
            Catch
                result = IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.MIKCGMKIJIDHFNEMLMFNAPELLCPPBKOEOFOJ.EFBMOODKCHFGDFFEPGDI
                If skip_error_message = False Then
                    ShowConnectionError(current_object)
                End If

                Return False
            End Try
        End Function

        ''' <summary>
        ''' DoWork handler that reruns InitailizeLibrary in adjust mode, which always regenerates
        ''' and rewrites the stored values.
        ''' </summary>
        Private Shared Sub OnInitializeWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
            InitailizeLibrary(True)
        End Sub

        ''' <summary>
        ''' Loads the license from the registry, the files and awd into one object. It reuses the
        ''' stored identity strings when present and otherwise regenerates and persists them. On the
        ''' first normal call with stored values, it starts the 500 ms timer.
        ''' </summary>
        Friend Shared Sub InitailizeLibrary(ByVal bool_adjust_lpn As Boolean)
            If Not att OrElse bool_adjust_lpn Then
                att = True
                Dim registry_path As String = ""
                Dim found_value As Boolean = False
                Dim reg_obj As bp = Nothing

                Try
                    registry_path = awx(False)
                    ReadLicenseFromRegistry(reg_obj, Nothing, registry_path)
                    ' The registry is read first, then the files; each keeps the candidate with
                    ' the higher azx, and awd then receives the merged object.
                    ReadLicenseFromFiles(reg_obj, System.Type.GetTypeFromHandle(k.bl.e53w34m968awCm9P85taUZe(33554592)), registry_path)
                    awd(reg_obj, Nothing, registry_path)

                    ' Stored values are reused only outside adjust mode; adjust mode always falls
                    ' through to regeneration.
                    If Not bool_adjust_lpn AndAlso Not reg_obj Is Nothing AndAlso Not reg_obj.bab Is Nothing AndAlso reg_obj.bab.Length > 0 Then
                        Dim validate_value As String = reg_obj.bab
                        Dim seperate_char(0) As Char
                        seperate_char(0) = "\"c
                        ' Splits on backslash and drops empty pieces. With fewer than three parts,
                        ' the index throws and the Catch swallows it; found_value stays False, so
                        ' regeneration overwrites atp, atq and atr.
                        Dim strs As String() = validate_value.Split(seperate_char, System.StringSplitOptions.RemoveEmptyEntries)
                        atp = strs(0).Trim
                        atq = strs(1).Trim
                        atr = strs(2).Trim
                        ats = Encoding.Unicode.GetString(Convert.FromBase64String(reg_obj.bac))
                        found_value = True
                    End If
                Catch
                End Try

                ' A specific auv() result forces regeneration even when stored values were found.
                If auv() = 1718264361 Then
                    found_value = False
                End If

                If Not found_value Then
                    atp = awp(True, True, True, True, True, True, False)
                    atq = awt(True, True, True, True, True, True, False)
                    atr = awv(True, True, True, True, True, True, False)

                    ' ats takes the first non-empty of auf, aup and aud; if all are empty, it
                    ' keeps whatever value it already had.
                    If auf IsNot Nothing AndAlso auf.Length > 0 Then
                        ats = auf
                    ElseIf aup IsNot Nothing AndAlso aup.Length > 0 Then
                        ats = aup
                    ElseIf aud IsNot Nothing AndAlso aud.Length > 0 Then
                        ats = aud
                    End If

                    If reg_obj Is Nothing Then
                        reg_obj = New bp
                    End If

                    ' Rebuilds the stored value with the d.bg.aqt(2228) separator and Base64 of
                    ' the UTF-16 ats, then persists it through awe. A new bp is created when
                    ' nothing was loaded.
                    reg_obj.bab = atp & d.bg.aqt(2228) & atq & d.bg.aqt(2228) & atr
                    reg_obj.bac = Convert.ToBase64String(Encoding.Unicode.GetBytes(ats))
                    awe(reg_obj, System.Type.GetTypeFromHandle(k.bl.e53w34m968awCm9P85taUZe(33554592)), False, registry_path)
                End If

                ' Only a normal call that found stored values starts the timer and subscribes; a
                ' call that regenerated them does neither.
                SyncLock atv
                    If Not bool_adjust_lpn Then
                        If found_value AndAlso Not atu Then
                            atu = True
                            bn.MOENJOGFPPIEKHCCOIIKABHKGJNLFCGNMKMH.PEOKIMHFPMNNAEHOKLAGHBFDODJLCLJACIBA = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf bn.MOENJOGFPPIEKHCCOIIKABHKGJNLFCGNMKMH.BJGONLJFFCBEHAGICOEODHMNEBEBIGFLHIEB), Nothing, 500, 500)
                            AddHandler IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.NCNCPABNEMAPCLGHAOHGDLDONCOFCJOMGNAP, AddressOf OnLibraryEvent
                        End If
                    End If
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' The first raise sets atw and unsubscribes this handler, so later raises do nothing here.
        ''' </summary>
        Private Shared Sub OnLibraryEvent()
            If Not atw Then
                atw = True

                Try
                    RemoveHandler IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG.HAPAPLKAPEEILJGABKDPGBKDBFCMKLKMPIBB.NCNCPABNEMAPCLGHAOHGDLDONCOFCJOMGNAP, AddressOf OnLibraryEvent
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Counts differing four-character fields between stored bbl and the machine string,
        ''' enabling each field by its flag: bba at 0, bay at 5, baz at 10, bbf at 15, bax at 20,
        ''' bbb at 25. While the count exceeds bbn, it retries with awt, then awp, then a
        ''' whole-string awq comparison. Any enabled flag needs bbl to hold at least 29 characters.
        ''' </summary>
        Private Shared Function IsMachineMatch(ByVal allowed_diff As Integer, ByVal valid_object As bq) As Boolean
            Dim current_machinename As String = awv(valid_object.bay, valid_object.baz, valid_object.bbf, valid_object.bax, valid_object.bba, valid_object.bbb, True)

            ' Six four-character fields at offsets 0 to 25 make 29 characters; any other length
            ' returns False at once.
            If current_machinename.Length = 29 Then
                Dim diff_count As Integer = 0

                If valid_object.bba AndAlso Not valid_object.bbl.Substring(0, 4) = current_machinename.Substring(0, 4) Then
                    diff_count += 1
                End If

                If valid_object.bay AndAlso Not valid_object.bbl.Substring(5, 4) = current_machinename.Substring(5, 4) Then
                    diff_count += 1
                End If

                If valid_object.baz AndAlso Not valid_object.bbl.Substring(10, 4) = current_machinename.Substring(10, 4) Then
                    diff_count += 1
                End If

                If valid_object.bbf AndAlso Not valid_object.bbl.Substring(15, 4) = current_machinename.Substring(15, 4) Then
                    diff_count += 1
                End If

                If valid_object.bax AndAlso Not valid_object.bbl.Substring(20, 4) = current_machinename.Substring(20, 4) Then
                    diff_count += 1
                End If

                If valid_object.bbb AndAlso Not valid_object.bbl.Substring(25, 4) = current_machinename.Substring(25, 4) Then
                    diff_count += 1
                End If

                ' bbn only decides whether to try the next source. A source whose string is not 29
                ' characters long skips the recount, so the previous count carries over.
                If valid_object.bbn - diff_count < 0 Then
                    current_machinename = awt(valid_object.bay, valid_object.baz, valid_object.bbf, valid_object.bax, valid_object.bba, valid_object.bbb, True)

                    If current_machinename.Length = 29 Then
                        diff_count = 0

                        If valid_object.bba AndAlso Not valid_object.bbl.Substring(0, 4) = current_machinename.Substring(0, 4) Then
                            diff_count += 1
                        End If

                        If valid_object.bay AndAlso Not valid_object.bbl.Substring(5, 4) = current_machinename.Substring(5, 4) Then
                            diff_count += 1
                        End If

                        If valid_object.baz AndAlso Not valid_object.bbl.Substring(10, 4) = current_machinename.Substring(10, 4) Then
                            diff_count += 1
                        End If

                        If valid_object.bbf AndAlso Not valid_object.bbl.Substring(15, 4) = current_machinename.Substring(15, 4) Then
                            diff_count += 1
                        End If

                        If valid_object.bax AndAlso Not valid_object.bbl.Substring(20, 4) = current_machinename.Substring(20, 4) Then
                            diff_count += 1
                        End If

                        If valid_object.bbb AndAlso Not valid_object.bbl.Substring(25, 4) = current_machinename.Substring(25, 4) Then
                            diff_count += 1
                        End If
                    End If

                    If valid_object.bbn - diff_count < 0 Then
                        current_machinename = awp(valid_object.bay, valid_object.baz, valid_object.bbf, valid_object.bax, valid_object.bba, valid_object.bbb, True)

                        If current_machinename.Length = 29 Then
                            diff_count = 0

                            If valid_object.bba AndAlso Not valid_object.bbl.Substring(0, 4) = current_machinename.Substring(0, 4) Then
                                diff_count += 1
                            End If

                            If valid_object.bay AndAlso Not valid_object.bbl.Substring(5, 4) = current_machinename.Substring(5, 4) Then
                                diff_count += 1
                            End If

                            If valid_object.baz AndAlso Not valid_object.bbl.Substring(10, 4) = current_machinename.Substring(10, 4) Then
                                diff_count += 1
                            End If

                            If valid_object.bbf AndAlso Not valid_object.bbl.Substring(15, 4) = current_machinename.Substring(15, 4) Then
                                diff_count += 1
                            End If

                            If valid_object.bax AndAlso Not valid_object.bbl.Substring(20, 4) = current_machinename.Substring(20, 4) Then
                                diff_count += 1
                            End If

                            If valid_object.bbb AndAlso Not valid_object.bbl.Substring(25, 4) = current_machinename.Substring(25, 4) Then
                                diff_count += 1
                            End If
                        End If

                        If valid_object.bbn - diff_count < 0 Then
                            ' An exact match with awq(), other than the d.bg.aqt(2232) value,
                            ' resets the count to 0; otherwise the previous count stands.
                            current_machinename = awq()

                            If valid_object.bbl = current_machinename AndAlso Not current_machinename = d.bg.aqt(2232) Then
                                diff_count = 0
                            End If
                        End If
                    End If
                End If

                ' The final decision uses allowed_diff, not bbn. Example: with bbn 1 and
                ' allowed_diff 1, awv shows 2 differences, so awt is tried; if awt shows 1, the
                ' search stops and 1 - 1 = 0 returns True.
                If allowed_diff - diff_count < 0 Then
                    Return False
                End If
            Else
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Reads auc before aub when trials are allowed. Since only a strictly higher azx replaces
        ''' the current object, the object read first wins ties.
        ''' </summary>
        Friend Shared Sub ReadLicenses(ByRef lic_obj As bp, ByVal reg_sub_key As String, ByVal allow_trial_exists As Boolean)
            If allow_trial_exists Then
                ReadLicenseFromRegistry(lic_obj, reg_sub_key, auc)
            End If

            ReadLicenseFromRegistry(lic_obj, reg_sub_key, aub)
        End Sub

        ''' <summary>
        ''' Opens a key under HKEY_CURRENT_USER, parses its value with bp.bae, and keeps the result
        ''' if lic_obj is empty or the new azx is higher. Any error leaves lic_obj unchanged.
        ''' </summary>
        Friend Shared Sub ReadLicenseFromRegistry(ByRef lic_obj As bp, ByVal reg_sub_key As String, ByVal value_key As String)
            Try
                Dim fun_name1 As String = bn.bo.ayd
                Dim fun_name2 As String = bn.bo.ayf
                Dim final_sub_key As String = value_key & d.bg.aqt(2228)
                Dim reg_key As Microsoft.Win32.RegistryKey = Nothing
                reg_key = Microsoft.Win32.Registry.CurrentUser

                Dim sub_key As Microsoft.Win32.RegistryKey = Nothing

                ' Without an explicit prefix, bo.ayd is tried first and bo.ayf only when that key
                ' is missing.
                If reg_sub_key Is Nothing Then
                    sub_key = reg_key.OpenSubKey(fun_name1 & final_sub_key, False)

                    If sub_key Is Nothing Then
                        sub_key = reg_key.OpenSubKey(fun_name2 & final_sub_key, False)
                    End If
                Else
                    sub_key = reg_key.OpenSubKey(reg_sub_key & final_sub_key, False)
                End If

                If Not sub_key Is Nothing Then
                    Dim tmp_lic_obj As New bp
                    ' A value that is not a String makes DirectCast throw, which the Catch
                    ' absorbs.
                    tmp_lic_obj.bae(DirectCast(sub_key.GetValue(d.bg.aqt(1160)), String), ath, ati)

                    If lic_obj Is Nothing Then
                        lic_obj = tmp_lic_obj
                    End If

                    ' An equal azx keeps the existing object.
                    If tmp_lic_obj.azx > lic_obj.azx Then
                        lic_obj = tmp_lic_obj
                    End If
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Loads from a file next to the assembly, then passes lic_obj to awb for the Personal
        ''' folder and for each drive whose format and type match. A non-empty value_key overrides
        ''' aub.
        ''' </summary>
        Friend Shared Sub ReadLicenseFromFiles(ByRef lic_obj As bp, ByVal assem_type As Type, ByVal value_key As String)
            Dim final_value_key As String = aub

            If value_key IsNot Nothing AndAlso value_key.Length > 0 Then
                final_value_key = value_key
            End If

            Try
                ' Skips the file step when the assembly path is empty or does not exist.
                If d.bg.aqx(assem_type.Assembly).ToString.Length > 0 AndAlso File.Exists(d.bg.aqx(assem_type.Assembly).ToString) Then
                    Dim tmp_lic_obj As New bp
                    Dim _string_data As String = axa(Path.GetDirectoryName(d.bg.aqx(assem_type.Assembly).ToString), final_value_key)

                    If Not _string_data Is Nothing AndAlso _string_data.Length > 0 Then
                        tmp_lic_obj.bae(_string_data, ath, ati)

                        If lic_obj Is Nothing Then
                            lic_obj = tmp_lic_obj
                        End If

                        If tmp_lic_obj.azx > lic_obj.azx Then
                            lic_obj = tmp_lic_obj
                        End If
                    End If
                End If
            Catch
            End Try

            Try
                ' Derives a number from the key's first UTF-8 byte: above 26 it keeps the low four
                ' bits, then adds 64. Examples: 'A' (65) gives 1 + 64 = 65, and 'z' (122) gives 10
                ' + 64 = 74. An empty key throws here and skips the whole scan.
                Dim func_name_string_al As Integer = Encoding.UTF8.GetBytes(final_value_key)(0)
                func_name_string_al = func_name_string_al And 255

                If func_name_string_al > 26 Then
                    func_name_string_al = func_name_string_al And 15
                End If

                func_name_string_al = func_name_string_al + 64

                awb(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), final_value_key, func_name_string_al, lic_obj)
                Dim drives() As DriveInfo = DriveInfo.GetDrives()

                For Each drive As DriveInfo In drives
                    ' Each drive has its own Try, so a drive that fails does not stop the scan of
                    ' the rest.
                    Try
                        If drive.IsReady AndAlso drive.DriveFormat = d.bg.aqt(2236) AndAlso drive.DriveType.ToString.ToUpper = d.bg.aqt(2240) Then
                            awb(drive.Name, final_value_key, func_name_string_al, lic_obj)
                        End If
                    Catch
                    End Try
                Next
            Catch
            End Try
        End Sub
    End Class
End Namespace
