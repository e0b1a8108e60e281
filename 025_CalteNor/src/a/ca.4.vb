' Builds hardware-derived machine identifiers for a license provider, plus helpers that read
' assembly attribute text, locate the running program and show a message. The builders dfu, dfy
' and dga share one shape: for each of six flags they run c.bs.czv over the UTF-16 bytes of either
' a hardware string from another member or the text built so far, and append two of the resulting
' bytes as three-digit numbers. dfu and dfy can instead reshape a cached value (dcu, dcv) through
' dfz, and all three builders lock on the shared dca. dfx chooses a builder from dfw's constant,
' and ShowMessage tries a reflection hook before a message box.
Imports CalteNor
Imports System.IO
Imports System.Reflection
Imports System.Text

Namespace Global.a
Partial Class ca
    Inherits System.ComponentModel.LicenseProvider

    ''' <summary>
    ''' Returns text for the requested selector type. The six assembly attribute types give their
    ''' single property, System.Version gives the version with dots and backslashes removed, and
    ''' AssemblyName gives the simple name. Any other type yields "", and so does any exception.
    ''' </summary>
    Private Function dfm(ByVal asm As Assembly, ByVal attributeType As Type) As String
        Try
            Dim companyAttribute As AssemblyCompanyAttribute
            If attributeType Is GetType(AssemblyCompanyAttribute) Then
                ' Element 0 of an empty attribute array throws when the assembly lacks the
                ' attribute; the Catch below turns that into "" instead of an error.
                companyAttribute = CType(asm.GetCustomAttributes(attributeType, False)(0), AssemblyCompanyAttribute)
                Return companyAttribute.Company.ToString()
            End If
            Dim copyrightAttribute As AssemblyCopyrightAttribute
            If attributeType Is GetType(AssemblyCopyrightAttribute) Then
                copyrightAttribute = CType(asm.GetCustomAttributes(attributeType, False)(0), AssemblyCopyrightAttribute)
                Return copyrightAttribute.Copyright.ToString()
            End If
            Dim descriptionAttribute As AssemblyDescriptionAttribute
            If attributeType Is GetType(AssemblyDescriptionAttribute) Then
                descriptionAttribute = CType(asm.GetCustomAttributes(attributeType, False)(0), AssemblyDescriptionAttribute)
                Return descriptionAttribute.Description.ToString()
            End If
            Dim productAttribute As AssemblyProductAttribute
            If attributeType Is GetType(AssemblyProductAttribute) Then
                productAttribute = CType(asm.GetCustomAttributes(attributeType, False)(0), AssemblyProductAttribute)
                Return productAttribute.Product.ToString()
            End If
            Dim titleAttribute As AssemblyTitleAttribute
            If attributeType Is GetType(AssemblyTitleAttribute) Then
                titleAttribute = CType(asm.GetCustomAttributes(attributeType, False)(0), AssemblyTitleAttribute)
                Return titleAttribute.Title.ToString()
            End If
            Dim trademarkAttribute As AssemblyTrademarkAttribute
            If attributeType Is GetType(AssemblyTrademarkAttribute) Then
                trademarkAttribute = CType(asm.GetCustomAttributes(attributeType, False)(0), AssemblyTrademarkAttribute)
                Return trademarkAttribute.Trademark.ToString()
            End If
            Dim asmVersion As System.Version
            If attributeType Is GetType(System.Version) Then
                asmVersion = asm.GetName().Version
                Return asmVersion.ToString().Replace(".", "").Replace("\", "")
            End If
            If attributeType Is GetType(System.Reflection.AssemblyName) Then
                Return asm.GetName().Name
            End If
        Catch
            Return ""
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Looks for a type in this class's assembly that carries an attribute with a fixed full type
    ''' name, then calls a fixed-name method on that type with the message and stops at the first
    ''' match. If nothing matches or reflection throws, it falls back to a message box. The outer
    ''' Try ensures the caller never sees an exception.
    ''' </summary>
    Friend Shared Sub ShowMessage(ByVal message As String)
        Try
            Try
                Dim types As Type() = GetType(ca).Assembly.GetTypes()
                For Each foundType As Type In types
                    For Each obj As Object In foundType.GetCustomAttributes(False)
                        If obj.GetType().FullName = "AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP.AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK" Then
                            Dim arguments(0) As Object
                            arguments(0) = message
                            ' The target argument is Nothing, so the member is invoked as a Shared
                            ' method; the single-element array supplies the message as its only
                            ' parameter.
                            foundType.InvokeMember("DCDDCHEKDCHFDOEIDNAGIPJCCNAGCKGBJEED", BindingFlags.InvokeMethod, Nothing, Nothing, arguments)
                            Return
                        End If
                    Next
                Next
            Catch
            End Try
            ' Reached only when no matching attribute was found or the scan above threw.
            Try
                MessageBox.Show(message)
            Catch
                ' The fallback text wraps the message and goes to dfn, whose body is empty, so
                ' nothing is visible when the message box itself fails.
                dfn("Bizimki " & message & " gönderildi.")
            End Try
        Catch
        End Try
    End Sub

    Friend Shared Sub dfn(ByVal message As String)
    End Sub

    ''' <summary>
    ''' Returns the running program's location, computing it once and caching it in ddf so that
    ''' later calls skip the work. A failure returns "" and leaves ddf unset, so the next call tries
    ''' again.
    ''' </summary>
    Private Shared Function dfp() As String
        Try
            If ddf Is Nothing Then
                Dim aCurrent As Assembly = Assembly.GetEntryAssembly()
                If aCurrent Is Nothing Then
                    Try
                        Dim sb As New StringBuilder(260)
                        ' Passes a zero handle, a 260-character buffer and its capacity to dfq;
                        ' the resulting text is read back from the buffer and normalised by
                        ' Path.GetFullPath.
                        dfq(IntPtr.Zero, sb, sb.Capacity)
                        ddf = Path.GetFullPath(sb.ToString())
                    Catch
                        Dim strCodeBase As String = aCurrent.EscapedCodeBase
                        Dim codeBaseUri As System.Uri = New System.Uri(strCodeBase)

                        If codeBaseUri.Scheme = "" Then
                            ddf = dft(strCodeBase)
                        Else
                            ddf = codeBaseUri.ToString()
                        End If
                    End Try
                Else
                    ' With an entry assembly present, its escaped code base is parsed as a URI; a
                    ' scheme-less URI is reduced to a local path via dft, otherwise the URI's full
                    ' text is cached.
                    Dim strCodeBase As String = aCurrent.EscapedCodeBase
                    Dim codeBaseUri As System.Uri = New System.Uri(strCodeBase)

                    If codeBaseUri.Scheme = "" Then
                        ddf = dft(strCodeBase)
                    Else
                        ddf = codeBaseUri.ToString()
                    End If
                End If
            End If
            Return ddf
        Catch
            Return ""
        End Try
    End Function

    Friend Shared Function dft(ByVal URL As String) As String
        Dim uriNet As New System.Uri(URL)
        Return uriNet.LocalPath & uriNet.Fragment
    End Function

    ''' <summary>
    ''' Builds an identifier of six groups, each made of two bytes formatted as three digits and
    ''' joined by hyphens. With every flag on, this is 6 × 6 digits plus 5 hyphens, giving 41
    ''' characters. An enabled flag hashes its hardware string and takes bytes 3 and 11. A disabled
    ''' flag hashes the text built so far and takes other byte indices, so its group still depends
    ''' on the earlier groups. The method relies on czv returning at least 16 bytes.
    ''' </summary>
    Friend Shared Function dfu(ByVal macAddress As Boolean, ByVal nic As Boolean, ByVal motherBoard As Boolean, ByVal processor As Boolean, ByVal baseBoard As Boolean, ByVal bios As Boolean, ByVal useCache As Boolean) As String
        SyncLock dca
            ' Fast path: a cached dcu of 29 or more characters is reshaped by dfz instead of
            ' reading hardware again.
            If useCache AndAlso dcu IsNot Nothing AndAlso dcu.Length >= 29 Then
                Return dfz(dcu, macAddress, nic, motherBoard, processor, baseBoard, bios)
            End If

            Dim s1 As String = ""

            If baseBoard Then
                Dim ilkBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgz()))
                ' "000" pads each byte to three digits, for example 7 becomes "007" and 200 stays
                ' "200", so each group has a fixed width.
                s1 = ilkBytes(3).ToString("000")
                s1 = s1 & ilkBytes(11).ToString("000") & "-"
            Else
                ' Placeholder used when the baseboard is excluded. With this flag off the result
                ' starts with 4 characters instead of 7, and later disabled groups hash this
                ' placeholder.
                s1 = "AAA-"
            End If

            If macAddress Then
                Dim tarih As DateTime = DateTime.Now
                Dim dogru As Boolean = DateTime.Now > tarih
                Dim ikinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgs()))
                s1 &= ikinciBytes(3).ToString("000")
                s1 = s1 & ikinciBytes(11).ToString("000") & "-"
            Else
                ' The excluded-MAC group hashes the prefix so far and takes bytes 6 and 7, which
                ' differ from the 3 and 11 used for hardware values.
                Dim ucuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= ucuncuBytes(6).ToString("000")
                s1 = s1 & ucuncuBytes(7).ToString("000") & "-"
            End If

            If nic Then
                Dim dorduncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgu()))
                s1 &= dorduncuBytes(3).ToString("000")
                s1 = s1 & dorduncuBytes(11).ToString("000") & "-"
            Else
                ' Bytes 15 and 7 are taken here, so czv's output must be at least 16 bytes long or
                ' indexing throws.
                Dim besinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= besinciBytes(15).ToString("000")
                s1 = s1 & besinciBytes(7).ToString("000") & "-"
            End If

            If motherBoard Then
                Dim altinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgt()))
                s1 &= altinciBytes(3).ToString("000")
                s1 = s1 & altinciBytes(11).ToString("000") & "-"
            Else
                Dim yedinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= yedinciBytes(2).ToString("000")
                s1 = s1 & yedinciBytes(14).ToString("000") & "-"
            End If

            If processor Then
                Dim sekizinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dhd()))
                s1 &= sekizinciBytes(3).ToString("000")
                s1 = s1 & sekizinciBytes(11).ToString("000") & "-"
            Else
                Dim dokuzuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= dokuzuncuBytes(1).ToString("000")
                s1 = s1 & dokuzuncuBytes(9).ToString("000") & "-"
            End If

            ' The last group has no trailing hyphen, so the identifier never ends with a
            ' separator.
            If bios Then
                Dim onuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dha()))
                s1 &= onuncuBytes(3).ToString("000")
                s1 &= onuncuBytes(11).ToString("000")
            Else
                Dim onbirinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= onbirinciBytes(6).ToString("000")
                s1 &= onbirinciBytes(8).ToString("000")
            End If

            Return s1
        End SyncLock
    End Function

    Friend Shared Function dfv() As String
        Return "tmp"
    End Function

    Friend Shared Function dfw() As String
        Return "2023"
    End Function

    ''' <summary>
    ''' Entry point that always requests cached reuse. Callers pass the same six inclusion flags as
    ''' the builders.
    ''' </summary>
    Friend Shared Function dfx(ByVal macAddress As Boolean, ByVal nic As Boolean, ByVal motherBoard As Boolean, ByVal processor As Boolean, ByVal baseBoard As Boolean, ByVal bios As Boolean) As String
        ' dfw returns exactly the constant compared here, so this call is routed to dfy.
        If dfw() = "2023" Then
            Return dfy(macAddress, nic, motherBoard, processor, baseBoard, bios, True)
        End If
        Return dga(macAddress, nic, motherBoard, processor, baseBoard, bios, True)
    End Function

    ''' <summary>
    ''' Same algorithm and byte indices as dfu, but it caches in dcv and takes the processor value
    ''' from dhb instead of dhd.
    ''' </summary>
    Friend Shared Function dfy(ByVal macAddress As Boolean, ByVal nic As Boolean, ByVal motherBoard As Boolean, ByVal processor As Boolean, ByVal baseBoard As Boolean, ByVal bios As Boolean, ByVal useCache As Boolean) As String
        SyncLock dca
            ' Fast path: a cached dcv of 29 or more characters is reshaped by dfz, so hardware is
            ' not read again.
            If useCache AndAlso dcv IsNot Nothing AndAlso dcv.Length >= 29 Then
                Return dfz(dcv, macAddress, nic, motherBoard, processor, baseBoard, bios)
            End If

            Dim s1 As String = ""

            If baseBoard Then
                Dim ilkBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgz()))
                s1 = ilkBytes(3).ToString("000")
                s1 = s1 & ilkBytes(11).ToString("000") & "-"
            Else
                s1 = "AAA-"
            End If

            If macAddress Then
                Dim ikinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgs()))
                s1 &= ikinciBytes(3).ToString("000")
                s1 = s1 & ikinciBytes(11).ToString("000") & "-"
            Else
                Dim ucuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= ucuncuBytes(6).ToString("000")
                s1 = s1 & ucuncuBytes(7).ToString("000") & "-"
            End If

            If nic Then
                Dim dorduncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgu()))
                s1 &= dorduncuBytes(3).ToString("000")
                s1 = s1 & dorduncuBytes(11).ToString("000") & "-"
            Else
                Dim besinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= besinciBytes(15).ToString("000")
                s1 = s1 & besinciBytes(7).ToString("000") & "-"
            End If

            If motherBoard Then
                Dim altinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgt()))
                s1 &= altinciBytes(3).ToString("000")
                s1 = s1 & altinciBytes(11).ToString("000") & "-"
            Else
                Dim yedinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= yedinciBytes(2).ToString("000")
                s1 = s1 & yedinciBytes(14).ToString("000") & "-"
            End If

            If processor Then
                Dim sekizinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dhb()))
                s1 &= sekizinciBytes(3).ToString("000")
                s1 = s1 & sekizinciBytes(11).ToString("000") & "-"
            Else
                Dim dokuzuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= dokuzuncuBytes(1).ToString("000")
                s1 = s1 & dokuzuncuBytes(9).ToString("000") & "-"
            End If

            If bios Then
                Dim onuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dha()))
                s1 &= onuncuBytes(3).ToString("000")
                s1 &= onuncuBytes(11).ToString("000")
            Else
                Dim onbirinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= onbirinciBytes(6).ToString("000")
                s1 &= onbirinciBytes(8).ToString("000")
            End If

            Return s1
        End SyncLock
    End Function

    ''' <summary>
    ''' Rebuilds an identifier from a cached string laid out as six four-character groups at offsets
    ''' 0, 5, 10, 15, 20 and 25, which is why callers require at least 29 characters. Enabled flags
    ''' copy their slice, and disabled flags hash the text so far with the same byte indices the
    ''' builders use. For example, with all flags on, "ABCD-EFGH-IJKL-MNOP-QRST-UVWX" is returned
    ''' unchanged.
    ''' </summary>
    Friend Shared Function dfz(ByVal ilk29 As String, ByVal macAddress As Boolean, ByVal nic As Boolean, ByVal motherBoard As Boolean, ByVal processor As Boolean, ByVal baseBoard As Boolean, ByVal bios As Boolean) As String
        Dim s1 As String = ""

        If baseBoard Then
            ' Substring throws if ilk29 is shorter than 29 characters; both cache callers check
            ' the length before calling.
            s1 = ilk29.Substring(0, 4) & "-"
        Else
            s1 = "AAA-"
        End If

        If macAddress Then
            s1 = s1 & ilk29.Substring(5, 4) & "-"
        Else
            ' Because this hashes the rebuilt prefix, a disabled group's digits depend on which
            ' earlier groups were copied from the cache.
            Dim ikinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
            s1 &= ikinciBytes(6).ToString("000")
            s1 = s1 & ikinciBytes(7).ToString("000") & "-"
        End If

        If nic Then
            s1 = s1 & ilk29.Substring(10, 4) & "-"
        Else
            Dim ucuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
            s1 &= ucuncuBytes(15).ToString("000")
            s1 = s1 & ucuncuBytes(7).ToString("000") & "-"
        End If

        If motherBoard Then
            s1 = s1 & ilk29.Substring(15, 4) & "-"
        Else
            Dim dorduncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
            s1 &= dorduncuBytes(2).ToString("000")
            s1 = s1 & dorduncuBytes(14).ToString("000") & "-"
        End If

        If processor Then
            s1 = s1 & ilk29.Substring(20, 4) & "-"
        Else
            Dim besinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
            s1 &= besinciBytes(1).ToString("000")
            s1 = s1 & besinciBytes(9).ToString("000") & "-"
        End If

        If bios Then
            ' The sixth slice starts at offset 25 and needs characters 25 through 28, which is the
            ' last position the 29-character minimum guarantees.
            s1 &= ilk29.Substring(25, 4)
        Else
            Dim altinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
            s1 &= altinciBytes(6).ToString("000")
            s1 &= altinciBytes(8).ToString("000")
        End If

        Return s1
    End Function

    ''' <summary>
    ''' Same layout and byte indices as dfu and dfy, but it reads the network value from dgv and the
    ''' processor value from dhc, and uses dcw as its cache field. It holds the shared dca lock
    ''' while building, so concurrent builders never interleave.
    ''' </summary>
    Friend Shared Function dga(ByVal macAddress As Boolean, ByVal nic As Boolean, ByVal motherBoard As Boolean, ByVal processor As Boolean, ByVal baseBoard As Boolean, ByVal bios As Boolean, ByVal useCache As Boolean) As String
        SyncLock dca
            If useCache AndAlso dcw IsNot Nothing AndAlso dcw.Length >= 29 Then
                dfz(dcw, macAddress, nic, motherBoard, processor, baseBoard, bios)
            End If

            Dim s1 As String = ""

            ' As in the other builders, the baseboard group comes first and is the only one whose
            ' disabled form is a fixed placeholder rather than a hash of earlier text.
            If baseBoard Then
                Dim ilkBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgz()))
                s1 = ilkBytes(3).ToString("000")
                s1 = s1 & ilkBytes(11).ToString("000") & "-"
            Else
                s1 = "AAA-"
            End If

            If macAddress Then
                Dim ikinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgs()))
                s1 &= ikinciBytes(3).ToString("000")
                s1 = s1 & ikinciBytes(11).ToString("000") & "-"
            Else
                Dim ucuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= ucuncuBytes(6).ToString("000")
                s1 = s1 & ucuncuBytes(7).ToString("000") & "-"
            End If

            If nic Then
                ' dgv supplies the network value here, where dfu and dfy use dgu, so the same
                ' flags can give a different fourth-to-sixth digit group.
                Dim dorduncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgv()))
                s1 &= dorduncuBytes(3).ToString("000")
                s1 = s1 & dorduncuBytes(11).ToString("000") & "-"
            Else
                Dim besinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= besinciBytes(15).ToString("000")
                s1 = s1 & besinciBytes(7).ToString("000") & "-"
            End If

            If motherBoard Then
                Dim altinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dgt()))
                s1 &= altinciBytes(3).ToString("000")
                s1 = s1 & altinciBytes(11).ToString("000") & "-"
            Else
                Dim yedinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= yedinciBytes(2).ToString("000")
                s1 = s1 & yedinciBytes(14).ToString("000") & "-"
            End If

            If processor Then
                ' dhc is the processor source for this variant; dfu uses dhd and dfy uses dhb, so
                ' the processor group is what most distinguishes the three builders.
                Dim sekizinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dhc()))
                s1 &= sekizinciBytes(3).ToString("000")
                s1 = s1 & sekizinciBytes(11).ToString("000") & "-"
            Else
                Dim dokuzuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= dokuzuncuBytes(1).ToString("000")
                s1 = s1 & dokuzuncuBytes(9).ToString("000") & "-"
            End If

            If bios Then
                Dim onuncuBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(dha()))
                s1 &= onuncuBytes(3).ToString("000")
                s1 &= onuncuBytes(11).ToString("000")
            Else
                ' When BIOS is excluded, bytes 6 and 8 of the hash of the full preceding text form
                ' the final group, so it reflects all five earlier groups.
                Dim onbirinciBytes As Byte() = c.bs.czv(Encoding.Unicode.GetBytes(s1))
                s1 &= onbirinciBytes(6).ToString("000")
                s1 &= onbirinciBytes(8).ToString("000")
            End If

            Return s1
        End SyncLock
    End Function
End Class
End Namespace
