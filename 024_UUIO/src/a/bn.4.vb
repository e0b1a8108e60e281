' Gathers machine-identifying strings through WMI queries and a native call, caching each one in a
' shared field so the query runs at most once per process. It also defines three nested types. bo
' loads a set of shared strings once. bp converts a record of counters, dates, flags and strings
' to and from pipe-separated Unicode text that is encrypted with the symmetric algorithm from
' bg.aqp and Base64-encoded. bq holds defaulted settings and checks a signature over a
' length-prefixed byte blob.
Imports System.Management
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.IO
Imports System.Runtime.InteropServices
Imports d

Namespace a
Partial Friend Class bn
    Inherits LicenseProvider

    ''' <summary>
    ''' Each string/flag pair below caches one lookup. The flag is set before the work starts, so a
    ''' lookup runs at most once even when it throws, and the cached string is left empty after a
    ''' failure.
    ''' </summary>
    Private Shared aul As String
    Private Shared aum As Boolean
    Private Shared aun As String
    Private Shared auo As Boolean
    Private Shared auq As Boolean
    Private Shared aur As String
    Private Shared aus As Boolean
    Private Shared aut As String
    Private Shared auu As Boolean

    Private atg As UInteger = 1

    ''' <summary>
    ''' Builds one string from four property values that axs reads out of a single collection from
    ''' axt. Because the pieces are concatenated, reordering them changes the cached result.
    ''' </summary>
    Private Shared Function axu() As String
        If aum = False Then
            Try
                aum = True

                Dim objects As ManagementObjectCollection = axt(bg.aqt(2404))
                aul = axs(objects, bg.aqt(2368)) + axs(objects, bg.aqt(2408)) + axs(objects, bg.aqt(2412)) + axs(objects, bg.aqt(2416))
            Catch
                aul = ""
            End Try
        End If

        Return aul
    End Function
    Private Shared Function axv() As String
        If auo = False Then
            Try
                auo = True
                ' Any exception from axr leaves the cached value empty, and later calls return
                ' that empty value without retrying.
                aun = axr(bg.aqt(2420), bg.aqt(2372))
            Catch
                aun = ""
            End Try
        End If

        Return aun
    End Function
    ''' <summary>
    ''' Works in two passes. The first query collects index values of adapters that have an index
    ''' and whose property 2432 matches neither excluded value. The second query is matched against
    ''' those indexes in the order they were collected. The first matching configuration whose value
    ''' is non-empty and does not start with character code 31 wins, trimmed. A successful result is
    ''' cached in aup, which is declared elsewhere in the class, and later calls return it at the
    ''' top.
    ''' </summary>
    Private Shared Function axw() As String
        If auq = True Then
            Return aup
        End If

        auq = True
        aup = ""
        Try
            Dim indexes As New ArrayList
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher(bg.aqt(2424))
            For Each adapter As ManagementObject In searcher.Get()
                If Not (adapter(bg.aqt(2428))) Is Nothing Then
                    If Not (adapter(bg.aqt(2432))) Is Nothing Then
                        If adapter(bg.aqt(2432)).ToString <> bg.aqt(2436) AndAlso adapter(bg.aqt(2432)).ToString <> bg.aqt(2440) Then
                            indexes.Add(adapter(bg.aqt(2428)).ToString)
                        End If
                    End If
                End If
            Next

            searcher = New ManagementObjectSearcher(bg.aqt(2444))

            ' The configuration collection is fetched once and scanned again for every collected
            ' index.
            Dim configurations As ManagementObjectCollection = searcher.Get
            For Each index As String In indexes
                For Each configuration As ManagementObject In configurations
                    If Not (configuration(bg.aqt(2448))) Is Nothing Then
                        Dim configIndex As String = configuration(bg.aqt(2448)).ToString
                        If configIndex = index Then
                            If Not (configuration(bg.aqt(2372))) Is Nothing Then
                                Dim value As Object = configuration(bg.aqt(2372))
                                If (value Is Nothing) OrElse (value.ToString = String.Empty) OrElse value.ToString.Chars(0) = Convert.ToChar(31) Then
                                Else
                                    Dim trimmed As String = value.ToString.Trim
                                    aup = trimmed
                                    Dim result As String = aup
                                    Return result
                                End If
                                ' A matching configuration with an unusable value ends the scan
                                ' for this index only, and the outer loop moves on to the next
                                ' index.
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
        Catch
            aup = ""
        End Try

        ' Reached when nothing matched or a query failed. aup is already empty then, so later
        ' calls also return an empty string.
        Return ""
    End Function
    ''' <summary>
    ''' Follows the same two-pass shape as axw, but the value comes from the adapter object itself
    ''' rather than from the configuration. The second query only confirms that a collected index
    ''' also appears in the configuration set. Whichever collected index matches first supplies the
    ''' cached result.
    ''' </summary>
    Private Shared Function axx() As String
        If aus = True Then
            Return aur
        End If

        aus = True
        aur = ""
        Try
            Dim indexes As New ArrayList
            Dim values As New Dictionary(Of String, String)
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher(bg.aqt(2424))
            For Each adapter As ManagementObject In searcher.Get()
                If Not (adapter(bg.aqt(2428))) Is Nothing Then
                    If Not (adapter(bg.aqt(2432))) Is Nothing Then
                        If adapter(bg.aqt(2432)).ToString <> bg.aqt(2436) AndAlso adapter(bg.aqt(2432)).ToString <> bg.aqt(2440) Then
                            indexes.Add(adapter(bg.aqt(2428)).ToString)
                            If Not (adapter(bg.aqt(2372))) Is Nothing Then
                                If adapter(bg.aqt(2372)).ToString.Trim.Length > 0 Then
                                    ' Assigning through the indexer overwrites the entry if an
                                    ' index repeats, where Add would throw, so the last adapter
                                    ' with that index wins.
                                    values(adapter(bg.aqt(2428)).ToString) = adapter(bg.aqt(2372)).ToString.Trim
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            searcher = New ManagementObjectSearcher(bg.aqt(2444))

            Dim configurations As ManagementObjectCollection = searcher.Get
            For Each index As String In indexes
                For Each configuration As ManagementObject In configurations
                    If Not (configuration(bg.aqt(2448))) Is Nothing Then
                        Dim configIndex As String = configuration(bg.aqt(2448)).ToString
                        If configIndex = index AndAlso values.ContainsKey(configIndex) Then
                            aur = values(configIndex)
                            Dim result As String = aur
                            Return result
                        End If
                    End If
                Next
            Next
        Catch
        End Try

        Return ""

    End Function
    ''' <summary>
    ''' Takes the first management-class instance whose property 2456 is non-null, does not contain
    ''' the text 2460, and whose property 2432 matches neither excluded value. Each instance is read
    ''' inside its own Try, so an instance that throws is skipped instead of aborting the scan.
    ''' </summary>
    Private Shared Function axy() As String
        If auu = False Then
            auu = True
            Try
                Dim value As String = String.Empty
                Dim unused As String = String.Empty
                Dim management As New ManagementClass(bg.aqt(2452))
                Dim instances As ManagementObjectCollection = management.GetInstances
                For Each instance As ManagementObject In instances
                    Try
                        If value = String.Empty Then
                            If Not (instance.Properties(bg.aqt(2456))) Is Nothing Then
                                If Not (instance.Properties(bg.aqt(2456)).Value) Is Nothing Then
                                    value = instance.Properties(bg.aqt(2456)).Value.ToString
                                    If value.Length > 0 AndAlso value.IndexOf(bg.aqt(2460)) >= 0 Then
                                        value = ""
                                    End If
                                    If Not (instance.Properties(bg.aqt(2432))) Is Nothing Then
                                        If Not (instance.Properties(bg.aqt(2432)).Value) Is Nothing Then
                                            If instance.Properties(bg.aqt(2432)).Value.ToString = bg.aqt(2436) Then
                                                value = ""
                                            End If
                                            If instance.Properties(bg.aqt(2432)).Value.ToString = bg.aqt(2440) Then
                                                value = ""
                                            End If
                                        End If
                                    End If
                                    ' A rejected value falls back to empty so the loop keeps
                                    ' looking, while an accepted one ends the loop at once.
                                    If value.Length = 0 Then
                                        value = String.Empty
                                    Else
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Catch
                    End Try
                Next

                If value = String.Empty Then
                    value = ""
                End If

                aut = value
                If aut.Length > 0 Then
                    ' Keeps only the text after the last backslash. For example, "A\B\C" becomes
                    ' "C". Text with no backslash comes back whole, because Split then returns a
                    ' single element.
                    Dim parts() As String = aut.Split("\"c)
                    aut = parts(parts.Length - 1)
                End If
            Catch
                aut = ""
            End Try
        End If

        Return aut

    End Function
    ''' <summary>
    ''' Allocates unmanaged memory the size of the structure and passes it to axz. A status of 111
    ''' causes one reallocation to size and one retry. On status 0 the structure is read back, and
    ''' its first count elements are appended in order, each formatted with format string 2316. Any
    ''' other status, or an exception, leaves the result empty.
    ''' </summary>
    Friend Shared Function aya() As String
        Dim result As String = String.Empty

        Try
            Dim size As Int64 = Marshal.SizeOf(GetType(COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF))
            Dim buffer As IntPtr = Marshal.AllocHGlobal(New IntPtr(size))
            Dim status As Int32 = axz(buffer, size)
            If status = 111 Then
                buffer = Marshal.ReAllocHGlobal(buffer, New IntPtr(size))
                status = axz(buffer, size)
            End If

            If status = 0 Then
                Dim pointer As IntPtr = buffer
                Dim info As COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF = CType(Marshal.PtrToStructure(pointer, GetType(COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF)), COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF)
                For index As Int32 = 0 To info.GAHBBMGLPINOCNIHGPLFMJPDCFGBKJHBBBON - 1
                    result = result + info.JKLBNNCKFELFPPDJJLNMJCJOPBFJFFFPMHNJ(index).ToString(bg.aqt(2316))
                Next
                ' The buffer is freed in both branches because it is unmanaged memory that the
                ' garbage collector never reclaims.
                Marshal.FreeHGlobal(buffer)
            Else
                Marshal.FreeHGlobal(buffer)
            End If
        Catch
        End Try

        If result = String.Empty Then
            result = ""
        End If

        Return result
    End Function

    ''' <summary>
    ''' Each of these six functions returns a fixed value that ignores all state, so callers always
    ''' receive the same answer.
    ''' </summary>
    Friend Shared Function ayb() As Boolean
        Return True
    End Function
    Friend Shared Function ayc() As Boolean
        Return False
    End Function
    Friend Shared Function bfh() As Boolean
        Return True
    End Function
    Friend Shared Function bfj() As Boolean
        Return False
    End Function
    Friend Shared Function bfi() As Boolean
        Return True
    End Function
    Friend Shared Function bfk() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The shared constructor fills every string from bg.aqt before any member is first used. bp
    ''' uses azd through azo as the field tags in its serialized text.
    ''' </summary>
    Friend Class bo
        Friend Shared ayd As String
        Friend Shared aye As String
        Friend Shared ayf As String
        Friend Shared ayg As String
        Friend Shared ayh As String
        Friend Shared ayi As String
        Friend Shared ayj As String
        Friend Shared ayk As String
        Friend Shared ayl As String
        Friend Shared aym As String
        Friend Shared ayn As String
        Friend Shared ayo As String
        Friend Shared ayp As String
        Friend Shared ayq As String
        Friend Shared ayr As String
        Friend Shared ays As String
        Friend Shared ayt As String
        Friend Shared ayu As String
        Friend Shared ayv As String
        Friend Shared ayw As String
        Friend Shared ayx As String
        Friend Shared ayy As String
        Friend Shared ayz As String
        Friend Shared aza As String
        Friend Shared azb As String
        Friend Shared azc As String
        Friend Shared azd As String
        Friend Shared aze As String
        Friend Shared azf As String
        Friend Shared azg As String
        Friend Shared azh As String
        Friend Shared azi As String
        Friend Shared azj As String
        Friend Shared azk As String
        Friend Shared azl As String
        Friend Shared azm As String
        Friend Shared azn As String
        Friend Shared azo As String
        Friend Shared azp As String
        Friend Shared azq As String
        Shared Sub New()
            ayd = bg.aqt(2464)
            aye = bg.aqt(2468)
            ayf = bg.aqt(2472)
            ayg = bg.aqt(2476)
            ayh = bg.aqt(2480)
            ayi = bg.aqt(2484)
            ayj = bg.aqt(2488)
            ayk = bg.aqt(2492)
            ayl = bg.aqt(2496)
            aym = bg.aqt(2500)
            ayn = bg.aqt(2504)
            ayo = bg.aqt(2508)
            ayp = bg.aqt(2512)
            ayq = bg.aqt(2516)
            ayr = bg.aqt(2520)
            ays = bg.aqt(2524)
            ayt = bg.aqt(2528)
            ayu = bg.aqt(2532)
            ayv = bg.aqt(2536)
            ayw = bg.aqt(2540)
            ayx = bg.aqt(2544)
            ayy = bg.aqt(2548)
            ayz = bg.aqt(2552)
            aza = bg.aqt(2556)
            azb = bg.aqt(2560)
            azc = bg.aqt(2564)
            ' These four entries come from indexes outside the otherwise consecutive run that
            ' steps by four, so renumbering the run does not move them.
            azd = bg.aqt(1744)
            aze = bg.aqt(2568)
            azf = bg.aqt(1936)
            azg = bg.aqt(2572)
            azh = bg.aqt(2576)
            azi = bg.aqt(2580)
            azj = bg.aqt(2584)
            azk = bg.aqt(2588)
            azl = bg.aqt(2592)
            azm = bg.aqt(1932)
            azn = bg.aqt(1924)
            azo = bg.aqt(2596)
            azp = bg.aqt(2600)
            azq = bg.aqt(2604)
        End Sub
    End Class

    ''' <summary>
    ''' A mutable record that bae fills from encrypted text and baj writes back out.
    ''' </summary>
    Friend Class bp
        Friend azr As Date
        Friend azs As Date
        Friend azt As Date
        Friend azu, azv, azw As Int32
        Friend azx As ULong
        Friend azy As Int32
        Friend azz As String = ""
        Friend baa As Boolean = True
        Friend bab, bac As String
        Private bad As String
        Public Sub New()
            ' Both dates start at today's date with no time part. azt starts at 1 January 1700,
            ' and azw starts at 1.
            azr = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day)
            azs = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day)
            azt = New Date(1700, 1, 1)
            azw = 1
            bab = ""
            bac = ""
            bad = ""
        End Sub
        ''' <summary>
        ''' Decodes the Base64 text, decrypts it in CBC mode with the given key and IV, and reads it
        ''' as UTF-16. The text is split on '|', with even positions treated as tags and odd
        ''' positions as their values. Decryption errors are raised as exceptions because they
        ''' happen outside the Try. Conversion errors return False, but fields assigned before the
        ''' failing pair keep their new values.
        ''' </summary>
        Friend Function bae(ByVal s As String, ByVal Key As Byte(), ByVal IV As Byte()) As Boolean
            Dim encrypted() As Byte
            encrypted = System.Convert.FromBase64String(s)
            Dim algorithm As SymmetricAlgorithm
            algorithm = bg.aqp
            algorithm.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform
            decryptor = algorithm.CreateDecryptor(Key, IV)
            Dim memory As MemoryStream
            memory = New MemoryStream
            Dim crypto As CryptoStream
            crypto = New CryptoStream(memory, decryptor, CryptoStreamMode.Write)
            crypto.Write(encrypted, 0, encrypted.Length)
            ' FlushFinalBlock processes the last padded block, and without it the output read next
            ' would be truncated.
            crypto.FlushFinalBlock()
            Dim decrypted() As Byte
            decrypted = memory.ToArray
            memory.Close()
            crypto.Close()
            s = System.Text.Encoding.Unicode.GetString(decrypted, 0, decrypted.Length)
            Dim parts() As String
            Dim index As Int32
            Try
                parts = s.Split("|"c)
                ' Integer division drops an unpaired trailing part. For example, "A|5|B" gives
                ' three parts, so the loop visits only pair 0. Tags that match none of the
                ' branches are ignored.
                For index = 0 To parts.Length \ 2 - 1
                    If parts(index * 2) = bn.bo.azd Then
                        azu = bag(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.aze Then
                        azv = bag(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.azf Then
                        azw = bag(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.azg Then
                        azy = bag(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.azh Then
                        azx = bah(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.azi Then
                        azr = bai(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.azj Then
                        azs = bai(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.azl Then
                        azt = bai(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.azm Then
                        baa = baf(parts(index * 2 + 1))
                    ElseIf parts(index * 2) = bn.bo.azk Then
                        azz = parts(index * 2 + 1)

                    ElseIf parts(index * 2) = bn.bo.azn Then
                        bab = parts(index * 2 + 1)
                    ElseIf parts(index * 2) = bn.bo.azo Then
                        bac = parts(index * 2 + 1)
                    End If
                Next
            Catch
                Return False
            End Try

            Return True
        End Function
        ''' <summary>
        ''' Returns True only for an exact match with text 1160, which is the text bal writes for
        ''' True. Any other text, including the False text, gives False.
        ''' </summary>
        Friend Function baf(ByVal s As String) As Boolean
            If s = bg.aqt(1160) Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Convert.ToInt32 throws on non-numeric or out-of-range text, and that exception ends
        ''' bae's parse with False.
        ''' </summary>
        Friend Function bag(ByVal s As String) As Int32
            Dim number As Int32
            number = System.Convert.ToInt32(s)
            Return number
        End Function
        Friend Function bah(ByVal s As String) As ULong
            Dim number As ULong
            number = System.Convert.ToUInt64(s)
            Return number
        End Function
        ''' <summary>
        ''' Reads the first eight characters as a four-digit year, two-digit month and two-digit
        ''' day, and ignores anything after them. For example, "17000101" gives azt's default date.
        ''' Shorter text or an impossible date throws.
        ''' </summary>
        Friend Function bai(ByVal s As String) As Date
            Dim year As String = s.Substring(0, 4)
            Dim month As String = s.Substring(4, 2)
            Dim day As String = s.Substring(6, 2)
            Return New Date(System.Convert.ToInt32(year), System.Convert.ToInt32(month), System.Convert.ToInt32(day))
        End Function
        ''' <summary>
        ''' Serializes every field as tag/value pairs in a fixed order, then encrypts and
        ''' Base64-encodes the text the same way bae decodes it. bae splits on '|', so reading this
        ''' output back depends on bg.aqt(2608) being the separator, and on no string value
        ''' containing it. bad serves as the text builder and then holds the returned result.
        ''' </summary>
        Friend Function baj(ByVal Key As Byte(), ByVal IV As Byte()) As String
            bad = ""
            bak(bn.bo.azd)
            bal(azu)
            bak(bn.bo.aze)
            bal(azv)
            bak(bn.bo.azf)
            bal(azw)
            bak(bn.bo.azg)
            bal(azy)
            bak(bn.bo.azh)
            bal(azx)
            bak(bn.bo.azi)
            bal(azr)
            bak(bn.bo.azj)
            bal(azs)
            bak(bn.bo.azl)
            bal(azt)
            bak(bn.bo.azm)
            bal(baa)
            bak(bn.bo.azk)
            bal(azz)
            bak(bn.bo.azn)
            bal(bab)
            bak(bn.bo.azo)
            bal(bac)
            Dim plain() As Byte = System.Text.Encoding.Unicode.GetBytes(bad)
            Dim algorithm As SymmetricAlgorithm = bg.aqp
            algorithm.Mode = CipherMode.CBC
            Dim encryptor As ICryptoTransform = algorithm.CreateEncryptor(Key, IV)
            Dim memory As New MemoryStream
            Dim crypto As New CryptoStream(memory, encryptor, CryptoStreamMode.Write)
            crypto.Write(plain, 0, plain.Length)
            crypto.FlushFinalBlock()
            Dim encrypted() As Byte = memory.ToArray
            memory.Close()
            crypto.Close()
            bad = System.Convert.ToBase64String(encrypted)
            Return bad
        End Function
        ''' <summary>
        ''' Adds the separator before every tag except the first, so the text never starts with a
        ''' separator.
        ''' </summary>
        Friend Sub bak(ByVal value As String)
            If bad.Length > 0 Then
                bad = bad + bg.aqt(2608)
            End If
            bad = bad + value
        End Sub
        ''' <summary>
        ''' Always adds a separator first, so bak("A") followed by bal(5) gives "A", separator, "5".
        ''' The branch is chosen by the boxed value's runtime type. Dates must format to eight
        ''' characters for bai to parse them. A Nothing string matches no branch and throws, so the
        ''' string fields must not be Nothing when baj runs.
        ''' </summary>
        Friend Sub bal(ByVal value As Object)
            bad = bad + bg.aqt(2608)
            If TypeOf (value) Is Integer Then
                bad = bad + CInt(value).ToString
            ElseIf TypeOf (value) Is Date Then
                bad = bad + CDate(value).Year.ToString(bg.aqt(2612)) + CDate(value).Month.ToString(bg.aqt(2616)) + CDate(value).Day.ToString(bg.aqt(2616))
            ElseIf TypeOf (value) Is ULong Then
                bad = bad + CULng(value).ToString
            ElseIf TypeOf (value) Is String Then
                bad = bad + CStr(value).ToString
            ElseIf TypeOf (value) Is Boolean Then
                If CBool(value) Then
                    bad = bad + bg.aqt(1160)
                Else
                    bad = bad + bg.aqt(1116)
                End If
            Else
                Throw New Exception(bg.aqt(2620))
            End If
        End Sub
    End Class

    Partial Friend Class bq
        ''' <summary>
        ''' Per-instance settings with their defaults. bdh starts empty, and bdi is shared by all
        ''' instances.
        ''' </summary>
        Friend bam As String = ""
        Friend ban As New System.Collections.ArrayList
        Friend bao As Boolean = True
        Friend bap As Boolean = True
        Friend baq As Boolean
        Friend bar As Boolean
        Friend bas As Boolean
        Friend bat As String = ""
        Friend bau As String = ""
        Friend bav As Boolean
        Friend baw As Boolean
        Friend bax As Boolean = True
        Friend bay As Boolean
        Friend baz As Boolean
        Friend bba As Boolean = True
        Friend bbb As Boolean
        Friend bbc As Boolean
        Friend bbd As Boolean
        Friend bbe As String = ""
        Friend bbf As Boolean = True
        Friend bbg As Boolean
        Friend bbh As Boolean
        Friend bbi As String = bg.aqt(2624)
        Friend bbj As Boolean
        Friend bbk As Int32 = 28
        Friend bbl As String = bn.bo.ayq
        Friend bbm As Int32 = 5
        Friend bbn As Int32
        Friend bbo, bbp As Boolean
        Friend bbq As Int32 = 31
        Friend bbr As Boolean
        Friend bbs As DateTime = DateTime.Now.AddDays(1)
        Friend bbt As Boolean
        Friend bbu As Int32 = 20
        Friend bbv As Boolean
        Friend bbw As Int32 = 10
        Friend bbx As Boolean
        Friend bby As Int32 = 60
        Friend bbz As Boolean
        Friend bca As Int32 = 1
        Friend bcb As Boolean
        Friend bcc As Boolean = True
        Friend bcd As Boolean = True
        Friend bce As Boolean = True
        Friend bcf As Boolean = True
        Friend bcg As Boolean = True
        Friend bch As Boolean = True
        Friend bci As Boolean = True
        Friend bcj As Boolean = True
        Friend bck As Boolean = True
        Friend bcl As Boolean = True
        Friend bcm As Boolean = True
        Friend bcn As Boolean = True
        Friend bco As Boolean
        Friend bcp As Boolean = True
        Friend bcq As Boolean = True
        Friend bcr As Boolean = True
        Friend bcs As String = bg.aqt(2628)
        Friend bct As String = bg.aqt(2632)
        Friend bcu As String = bg.aqt(2636)
        Friend bcv As String = bg.aqt(2640)
        Friend bcw As String = bg.aqt(2644)
        Friend bcx As String = bg.aqt(2648)
        Friend bcy As String = bg.aqt(2652)
        Friend bcz As String = bg.aqt(2656)
        Friend bda As String = bg.aqt(2660)
        Friend bdb As String = bg.aqt(2664)
        Friend bdc As String = bg.aqt(2668)
        Friend bdd As Boolean = True
        Friend bde As Int32 = 90
        Friend bdf As String = ""
        Friend bdg As String = bg.aqt(2672)
        Friend bdh As New Hashtable
        Friend Shared bdi As bn.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL
        ''' <summary>
        ''' Expects the blob as a little-endian Int32 signature length, then the signature, then the
        ''' content filling the rest. For example, a 100-byte blob with prefix 64 yields 64
        ''' signature bytes and 32 content bytes. axc checks the signature with the key axb builds
        ''' from entry 2248 and 2048. Any exception, such as a negative prefix, returns False.
        ''' </summary>
        Friend Function bdj(ByVal ByteLic() As Byte) As Boolean
            Try
                Dim ms As New MemoryStream(ByteLic)
                Dim reader As New BinaryReader(ms)
                ms.Position = 0
                Dim signature As Byte() = reader.ReadBytes(reader.ReadInt32)
                Dim content As Byte() = reader.ReadBytes(CType(ms.Length - 4 - signature.Length, Int32))
                reader.Close()
                If (axc(axb(bg.aqt(2248), 2048), content, signature)) Then
                    Return True
                Else
                    Return False
                End If
            Catch
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Reads one block in which the byte at i gives the length and that many bytes follow. i is
        ''' advanced past the block, so repeated calls walk consecutive blocks. For example, data
        ''' {3,a,b,c,2,d,e} with i=0 returns {a,b,c} and sets i to 4. A length byte of 0 returns an
        ''' empty block.
        ''' </summary>
        Private Shared Function bdk(ByRef i As Integer, ByVal data() As Byte) As Byte()
            Dim block As Byte() = New Byte(data(i) - 1) {}
            Array.Copy(data, i + 1, block, 0, block.Length)
            i = i + 1 + block.Length
            Return block
        End Function
    End Class
End Class
End Namespace
