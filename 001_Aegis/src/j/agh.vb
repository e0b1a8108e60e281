' Reads hardware identifiers through WMI queries and a buffer-based call, and reads and writes
' encrypted registration data for a LicenseProvider subclass. Each of the three WMI lookups runs
' at most once per process and caches its result, which is empty when nothing matched or an
' exception occurred, in a pair of shared fields. The nested agj class decrypts a Base64 string
' into typed fields keyed by the names stored in agi, and its awzn writes the same fields back
' into an encrypted string. agk holds feature switches and drawing defaults, and its axcn splits a
' length-prefixed byte blob into two parts and hands them, with a value from awwf, to awwg.
Imports Aegis
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports Aegis.k

Namespace Global.j
    ''' <summary>
    ''' 确认注册信息
    ''' </summary>
    ''' <remarks></remarks>
    Partial Friend Class agh
        Inherits LicenseProvider

#Region "生成机器码"
        ''' <summary>
        ''' Each string/flag pair is a one-shot cache: awtt/awtu belong to awxa, awtv/awtw to awxb
        ''' and awtx/awty to awxc. The flag is set before the lookup runs, so a lookup that fails is
        ''' never retried.
        ''' </summary>
        Private Shared awtt As String
        Private Shared awtu As Boolean
        Private Shared awtv As String
        Private Shared awtw As Boolean
        Private Shared awtx As String
        Private Shared awty As Boolean

        ''' <summary>
        ''' Joins two WMI result sets: ids come from the first query, and the returned value is
        ''' property 72616 of the first object in the second query whose property 47388 equals one
        ''' of those ids. Ids are tried in the order the first query returned them.
        ''' </summary>
        Private Shared Function awxa() As String
            ' After the first call this returns the cached value, even when that value is empty.
            If awtu Then Return awtt
            awtu = True
            awtt = ""
            Try
                Dim deviceIds As New ArrayList()

                ' An object contributes an id only when property 72668 is present and property
                ' 72672 is present and equals neither excluded value.
                Dim searcher = New ManagementObjectSearcher(agb.awqd(72664))
                For Each obj As ManagementObject In searcher.[Get]()
                    If obj(agb.awqd(72668)) Is Nothing OrElse obj(agb.awqd(72672)) Is Nothing OrElse obj(agb.awqd(72672)).ToString() = agb.awqd(72676) OrElse obj(agb.awqd(72672)).ToString() = agb.awqd(72680) Then
                        Continue For
                    End If
                    deviceIds.Add(obj(agb.awqd(72668)).ToString())
                Next

                ' The second result set is fetched once and then enumerated again for every id.
                searcher = New ManagementObjectSearcher(agb.awqd(72684))
                Dim entities As ManagementObjectCollection = searcher.[Get]()

                For Each deviceId As String In deviceIds
                    For Each Obj As ManagementObject In entities
                        If Obj(agb.awqd(47388)) Is Nothing Then
                            Continue For
                        End If
                        Dim pnpDeviceId As String = Obj(agb.awqd(47388)).ToString()

                        If deviceId <> pnpDeviceId Then
                            Continue For
                        End If
                        If Obj(agb.awqd(72616)) Is Nothing Then
                            Continue For
                        End If
                        Dim serialValue As Object = Obj(agb.awqd(72616))

                        ' An empty value, or one starting with character code 31, ends the search
                        ' for this id only, and the outer loop moves on to the next id.
                        If serialValue Is Nothing OrElse serialValue.ToString() = String.Empty OrElse serialValue.ToString()(0) = Convert.ToChar(31) Then
                            Exit For
                        End If

                        ' The value is trimmed before caching, so surrounding whitespace never
                        ' reaches callers.
                        awtt = serialValue.ToString().Trim()
                        Return awtt
                    Next
                Next


            Catch
                awtt = ""
            End Try
            ' Reached when no id matched or an exception occurred; the cached value stays empty in
            ' both cases.
            Return ""
        End Function

        ''' <summary>
        ''' Like awxa, but the returned value comes from the first query's own property 72616. The
        ''' second query only confirms that an object with a matching property 47388 exists.
        ''' </summary>
        Private Shared Function awxb() As String
            If awtw Then Return awtv
            awtw = True
            awtv = ""
            Try
                Dim deviceIds As New ArrayList()
                Dim deviceId2Keys As New Dictionary(Of String, String)()

                Dim searcher = New ManagementObjectSearcher(agb.awqd(72664))
                For Each obj As ManagementObject In searcher.[Get]()
                    If obj(agb.awqd(72668)) Is Nothing OrElse obj(agb.awqd(72672)) Is Nothing OrElse obj(agb.awqd(72672)).ToString() = agb.awqd(72676) OrElse obj(agb.awqd(72672)).ToString() = agb.awqd(72680) Then
                        Continue For
                    End If

                    ' The id is recorded before its value is checked. An id with an empty value is
                    ' therefore still looped over, but the ContainsKey test below skips it.
                    deviceIds.Add(obj(agb.awqd(72668)).ToString())

                    If obj(agb.awqd(72616)) Is Nothing OrElse obj(agb.awqd(72616)).ToString().Trim().Length <= 0 Then
                        Continue For
                    End If
                    ' If the same id appears twice in the first query, the later object's trimmed
                    ' value replaces the earlier one.
                    deviceId2Keys(obj(agb.awqd(72668)).ToString()) = obj(agb.awqd(72616)).ToString().Trim()
                Next

                searcher = New ManagementObjectSearcher(agb.awqd(72684))

                Dim entities As ManagementObjectCollection = searcher.[Get]()

                For Each deviceId As String In deviceIds
                    For Each Obj As ManagementObject In entities
                        If Obj(agb.awqd(47388)) Is Nothing Then
                            Continue For
                        End If
                        Dim pnpDeviceId As String = Obj(agb.awqd(47388)).ToString()
                        ' Both conditions must hold: the second query has an object for this id,
                        ' and a non-empty value was stored for it.
                        If deviceId <> pnpDeviceId OrElse Not deviceId2Keys.ContainsKey(pnpDeviceId) Then
                            Continue For
                        End If

                        awtv = deviceId2Keys(pnpDeviceId)
                        Return awtv
                    Next
                Next
            Catch
            End Try
            ' Any exception is swallowed here, so callers receive an empty string and the cache
            ' remains empty.
            Return ""
        End Function

        ''' <summary>
        ''' Walks every instance of a WMI class and keeps the first usable value of property 72692,
        ''' then strips everything up to the last backslash. The result is cached in awtx on the
        ''' first call.
        ''' </summary>
        Private Shared Function awxc() As String
            If Not awty Then
                awty = True
                Try
                    Dim Result As String = String.Empty

                    Dim diskClass As New ManagementClass(agb.awqd(72688))
                    Dim instances As ManagementObjectCollection = diskClass.GetInstances()
                    For Each obj As ManagementObject In instances
                        Try
                            ' Once Result is non-empty the loop exits, so this check effectively
                            ' confines the work to instances seen before a value was found.
                            If Result = String.Empty Then
                                If obj.Properties(agb.awqd(72692)) IsNot Nothing Then
                                    If obj.Properties(agb.awqd(72692)).Value IsNot Nothing Then
                                        Result = obj.Properties(agb.awqd(72692)).Value.ToString()

                                        ' A value containing the substring from agb.awqd(72696) is
                                        ' rejected, and the next instance is tried.
                                        If Result.Length > 0 AndAlso Result.IndexOf(agb.awqd(72696)) >= 0 Then
                                            Result = ""
                                        End If
                                    End If
                                End If

                                ' An instance whose property 72672 equals either excluded value is
                                ' rejected even if its property 72692 was usable. These are the
                                ' same two values that awxa and awxb exclude.
                                If obj.Properties(agb.awqd(72672)) IsNot Nothing Then
                                    If obj.Properties(agb.awqd(72672)).Value IsNot Nothing Then
                                        If obj.Properties(agb.awqd(72672)).Value.ToString() = agb.awqd(72676) Then
                                            Result = ""
                                        End If
                                        If obj.Properties(agb.awqd(72672)).Value.ToString() = agb.awqd(72680) Then
                                            Result = ""
                                        End If
                                    End If
                                End If

                                ' When an instance produces no value the loop continues; otherwise
                                ' the first accepted value ends the loop.
                                If Result.Length = 0 Then
                                    Result = String.Empty
                                    Continue For
                                End If
                                Exit For
                            End If
                        Catch
                        End Try
                    Next

                    If Result = String.Empty Then
                        Result = ""
                    End If

                    awtx = Result

                    If awtx.Length > 0 Then
                        ' Keeps only the text after the last backslash, so "A\B\C" becomes "C". A
                        ' value without a backslash splits into a single element and is kept
                        ' whole.
                        Dim parts As String() = awtx.Split(New Char() {"\"c})
                        awtx = parts(parts.Length - 1)
                    End If

                Catch
                    ' An exception outside the per-instance Try, such as a failure in
                    ' GetInstances, caches an empty string.
                    awtx = ""
                End Try
            End If

            Return awtx
        End Function
        ''' <summary>
        ''' 获取HD_Serial
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Shared Function awxe() As String
            ' Returns the hex-style concatenation of the bytes reported by awxd, or an empty
            ' string if the call fails or throws.
            Dim HD_Serial As String = String.Empty
            Try
                ' The first buffer is sized to hold exactly one structure of this type.
                Dim nLen As Long = Marshal.SizeOf(GetType(COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF))

                Dim buf As IntPtr = Marshal.AllocHGlobal(New IntPtr(nLen))
                Dim nRet As Int32 = awxd(buf, nLen)

                ' On return code 0x6F the buffer is reallocated to nLen bytes and awxd is called
                ' one more time. There is no further retry after that.
                If nRet = &H6F Then
                    'ERROR_BUFFER_OVERFLOW
                    buf = Marshal.ReAllocHGlobal(buf, New IntPtr(nLen))
                    nRet = awxd(buf, nLen)
                End If

                If nRet = 0 Then
                    'ERROR_SUCCESS
                    Dim ptr As IntPtr = buf
                    ' Only the first structure in the buffer is read.
                    Dim ai As COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF = DirectCast(Marshal.PtrToStructure(ptr, GetType(COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF)), COIMAELMPJFGIPBGFCDFPFOBMGEJLKNJFLJF)
                    ' The count field limits how many entries of the byte array are used. Each
                    ' entry is formatted with the format string from agb.awqd(72572) and appended
                    ' in order.
                    For i As Integer = 0 To CInt(ai.GAHBBMGLPINOCNIHGPLFMJPDCFGBKJHBBBON) - 1
                        HD_Serial += ai.JKLBNNCKFELFPPDJJLNMJCJOPBFJFFFPMHNJ(i).ToString(agb.awqd(72572))
                    Next
                    Marshal.FreeHGlobal(buf)
                Else
                    Marshal.FreeHGlobal(buf)
                End If
            Catch
            End Try


            ' Any failure leaves HD_Serial empty, so callers cannot tell an error from an empty
            ' result.
            If HD_Serial = String.Empty Then
                HD_Serial = ""
            End If
            Return HD_Serial
        End Function
#End Region

        Private awsk As UInteger = &H1

#Region "代理检查"
        ''' <summary>
        ''' These six checks return fixed values without inspecting anything: awxf, axgc and axgd
        ''' return True, and awxg, axge and axgf return False.
        ''' </summary>
        Friend Shared Function awxf() As Boolean
            Return True
        End Function
        Friend Shared Function awxg() As Boolean
            Return False
        End Function

        Friend Shared Function axgc() As Boolean
            Return True
        End Function
        Friend Shared Function axge() As Boolean
            Return False
        End Function

        Friend Shared Function axgd() As Boolean
            Return True
        End Function
        Friend Shared Function axgf() As Boolean
            Return False
        End Function

#End Region

#Region "RegInfo内部类"
        ''' <summary>
        ''' 注册码信息
        ''' </summary>
        ''' <remarks></remarks>
        Friend Class agi
            ''' <summary>
            ''' Each shared string is loaded once from agb.awqd. agj uses the fields from awyh to
            ''' awys as field names in its serialized text, and agk uses awxu as the default for
            ''' axap.
            ''' </summary>
            Friend Shared awxh As String = agb.awqd(72700)
            Friend Shared awxi As String = agb.awqd(72704)
            Friend Shared awxj As String = agb.awqd(72708)
            Friend Shared awxk As String = agb.awqd(72712)
            Friend Shared awxl As String = agb.awqd(72716)
            Friend Shared awxm As String = agb.awqd(72720)
            Friend Shared awxn As String = agb.awqd(72724)
            Friend Shared awxo As String = agb.awqd(72728)
            Friend Shared awxp As String = agb.awqd(72732)
            Friend Shared awxq As String = agb.awqd(72736)
            Friend Shared awxr As String = agb.awqd(72740)
            Friend Shared awxs As String = agb.awqd(72744)
            Friend Shared awxt As String = agb.awqd(72748)
            Friend Shared awxu As String = agb.awqd(72752)
            Friend Shared awxv As String = agb.awqd(72756)
            Friend Shared awxw As String = agb.awqd(72760)
            Friend Shared awxx As String = agb.awqd(72764)
            Friend Shared awxy As String = agb.awqd(72768)
            Friend Shared awxz As String = agb.awqd(72772)
            Friend Shared awya As String = agb.awqd(72776)
            Friend Shared awyb As String = agb.awqd(72780)
            Friend Shared awyc As String = agb.awqd(72784)
            Friend Shared awyd As String = agb.awqd(72788)
            Friend Shared awye As String = agb.awqd(72792)
            Friend Shared awyf As String = agb.awqd(72796)
            Friend Shared awyg As String = agb.awqd(72800)
            Friend Shared awyh As String = agb.awqd(29828)
            Friend Shared awyi As String = agb.awqd(72804)
            Friend Shared awyj As String = agb.awqd(72808)
            Friend Shared awyk As String = agb.awqd(72812)
            Friend Shared awyl As String = agb.awqd(72816)
            Friend Shared awym As String = agb.awqd(72820)
            Friend Shared awyn As String = agb.awqd(33580)
            Friend Shared awyo As String = agb.awqd(72824)
            Friend Shared awyp As String = agb.awqd(33520)
            Friend Shared awyq As String = agb.awqd(72828)
            Friend Shared awyr As String = agb.awqd(33612)
            Friend Shared awys As String = agb.awqd(33420)
            Friend Shared awyt As String = agb.awqd(72832)
            Friend Shared awyu As String = agb.awqd(68392)

            Public Sub New()
            End Sub
        End Class
#End Region

        Friend Class agj
            Public Sub New()
            End Sub
            ''' <summary>
            ''' awyv and awyw default to the date part of the current local time when the instance
            ''' is created. awyx defaults to a fixed date. awzi replaces each of them only when its
            ''' key appears in the decrypted text.
            ''' </summary>
            Friend awyv As DateTime = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day)
            Friend awyw As DateTime = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day)
            Friend awyx As DateTime = New DateTime(1700, 1, 1)
            Friend awyy As Integer
            Friend awyz As Integer
            Friend awza As Integer = 1
            Friend awzb As UInt64
            Friend awzc As Integer
            Friend awzd As String = ""
            Friend awze As Boolean = True

            Friend awzf As String = ""
            Friend awzg As String = ""

            ''' <summary>
            ''' Decrypts a Base64 payload with CBC using the key and iv arguments, decodes the
            ''' plaintext as UTF-16 and fills fields from alternating key/value items. Returns False
            ''' only if a value fails to convert; bad Base64 or a decryption error throws to the
            ''' caller.
            ''' </summary>
            Friend Function awzi(ByVal encryptString As String, ByVal key As Byte(), ByVal iv As Byte()) As Boolean
                Dim binaryData As Byte() = Convert.FromBase64String(encryptString)
                Dim myRijndael As SymmetricAlgorithm = agb.awpz()
                myRijndael.Mode = CipherMode.CBC
                Dim decryptor As ICryptoTransform = myRijndael.CreateDecryptor(key, iv)

                ' Create the streams used for decryption.
                Dim msEncrypt As New MemoryStream()
                Dim csEncrypt As New CryptoStream(msEncrypt, decryptor, CryptoStreamMode.Write)

                csEncrypt.Write(binaryData, 0, binaryData.Length)
                csEncrypt.FlushFinalBlock()

                binaryData = msEncrypt.ToArray()
                msEncrypt.Close()
                csEncrypt.Close()

                ' Encoding.Unicode matches the encoding awzn uses before encrypting, so both
                ' methods see the same text.
                encryptString = Encoding.Unicode.GetString(binaryData, 0, binaryData.Length)

                Try
                    Dim items As String() = encryptString.Split(New Char() {"|"c})
                    Dim i As Integer = 0

                    ' Items are read in pairs and any trailing odd item is ignored. For example,
                    ' "A|1|B|2|C" has 5 items, which gives 2 pairs, so "C" is dropped.
                    While i < items.Length \ 2
                        ' Keys are matched by name, not position, so pair order does not matter.
                        ' Unknown keys are skipped, and a key that repeats leaves the last value
                        ' in place.
                        If items(i * 2) = agh.agi.awyh Then
                            awyy = awzk(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awyi Then
                            awyz = awzk(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awyj Then
                            awza = awzk(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awyk Then
                            awzc = awzk(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awyl Then
                            awzb = awzl(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awym Then
                            awyv = awzm(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awyn Then
                            awyw = awzm(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awyp Then
                            awyx = awzm(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awyq Then
                            awze = awzj(items(i * 2 + 1))
                        ElseIf items(i * 2) = agh.agi.awyo Then
                            awzd = items(i * 2 + 1)
                        ElseIf items(i * 2) = agh.agi.awyr Then
                            awzf = items(i * 2 + 1)
                        ElseIf items(i * 2) = agh.agi.awys Then
                            awzg = items(i * 2 + 1)
                        End If
                        i += 1
                    End While
                Catch
                    ' A conversion failure stops parsing, but any fields assigned from earlier
                    ' pairs keep their new values.
                    Return False
                End Try
                Return True
            End Function

            ''' <summary>
            ''' Returns True only for the exact text that awzp writes for True. Any other text,
            ''' including other casing, gives False.
            ''' </summary>
            Friend Function awzj(ByVal s As String) As Boolean
                If s = agb.awqd(27656) Then
                    Return True
                End If
                Return False
            End Function
            ''' <summary>
            ''' Convert.ToInt32 returns 0 for Nothing and throws on non-numeric or out-of-range
            ''' text. awzi catches these exceptions.
            ''' </summary>
            Friend Function awzk(ByVal s As String) As Integer
                Return Convert.ToInt32(s)
            End Function
            Friend Function awzl(ByVal s As String) As UInt64
                Return Convert.ToUInt64(s)
            End Function
            ''' <summary>
            ''' Expects at least 8 characters laid out as four year digits, two month digits and two
            ''' day digits. Shorter text or an impossible date throws.
            ''' </summary>
            Friend Function awzm(ByVal s As String) As DateTime
                Dim ss As String = s.Substring(0, 4)
                Dim mm As String = s.Substring(4, 2)
                Dim dd As String = s.Substring(6, 2)
                Return New DateTime(Convert.ToInt32(ss), Convert.ToInt32(mm), Convert.ToInt32(dd))
            End Function


            ''' <summary>
            ''' awzh is a working buffer shared by awzn, awzo and awzp, and awzn resets it at the
            ''' start of every call.
            ''' </summary>
            Private awzh As String = ""

            ''' <summary>
            ''' Serializes twelve fields as key/value text in a fixed order, encrypts it with the
            ''' same algorithm, mode and encoding as awzi, and returns Base64. awzi reads by key
            ''' name, so this order is not needed for reading it back.
            ''' </summary>
            Friend Function awzn(ByVal key As Byte(), ByVal iv As Byte()) As String
                awzh = ""

                awzo(agh.agi.awyh)
                awzp(awyy)

                awzo(agh.agi.awyi)
                awzp(awyz)

                awzo(agh.agi.awyj)
                awzp(awza)

                awzo(agh.agi.awyk)
                awzp(awzc)

                awzo(agh.agi.awyl)
                awzp(awzb)

                awzo(agh.agi.awym)
                awzp(awyv)

                awzo(agh.agi.awyn)
                awzp(awyw)

                awzo(agh.agi.awyp)
                awzp(awyx)

                awzo(agh.agi.awyq)
                awzp(awze)

                awzo(agh.agi.awyo)
                awzp(awzd)

                awzo(agh.agi.awyr)
                awzp(awzf)

                awzo(agh.agi.awys)
                awzp(awzg)

                'Number of bytes in the secret message
                Dim binaryData As Byte() = Encoding.Unicode.GetBytes(awzh)

                Dim myRijndael As SymmetricAlgorithm = agb.awpz()
                myRijndael.Mode = CipherMode.CBC
                Dim encryptor As ICryptoTransform = myRijndael.CreateEncryptor(key, iv)


                ' Create the streams used for encryption.
                Dim msEncrypt As New MemoryStream()
                Dim csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)

                csEncrypt.Write(binaryData, 0, binaryData.Length)
                csEncrypt.FlushFinalBlock()

                binaryData = msEncrypt.ToArray()
                msEncrypt.Close()
                csEncrypt.Close()


                awzh = Convert.ToBase64String(binaryData)

                Return awzh
            End Function
            ''' <summary>
            ''' The separator is added only when the buffer already has text, so the first key has
            ''' no leading separator.
            ''' </summary>
            Friend Sub awzo(ByVal s As String)
                If awzh.Length > 0 Then
                    awzh += agb.awqd(65632)
                End If
                awzh += s
            End Sub
            ''' <summary>
            ''' Always prepends the separator, which produces key, separator, value. awzi splits on
            ''' '|', so a round trip needs agb.awqd(65632) to be that character.
            ''' </summary>
            Friend Sub awzp(ByVal o As Object)
                awzh += agb.awqd(65632)
                If TypeOf o Is Integer Then
                    awzh += DirectCast(o, Integer).ToString()
                ElseIf TypeOf o Is DateTime Then
                    ' The year and the month/day parts are formatted with the strings from
                    ' agb.awqd(72836) and agb.awqd(72840), and must produce the eight-character
                    ' layout that awzm parses.
                    awzh += DirectCast(o, DateTime).Year.ToString(agb.awqd(72836)) + DirectCast(o, DateTime).Month.ToString(agb.awqd(72840)) + DirectCast(o, DateTime).Day.ToString(agb.awqd(72840))
                ElseIf TypeOf o Is UInt64 Then
                    awzh += DirectCast(o, UInt64).ToString()
                ElseIf TypeOf o Is String Then
                    awzh += o.ToString()
                ElseIf TypeOf o Is Boolean Then
                    If DirectCast(o, Boolean) Then
                        awzh += agb.awqd(27656)
                    Else
                        awzh += agb.awqd(27652)
                    End If
                Else
                    ' Only Integer, DateTime, UInt64, String and Boolean are supported, and any
                    ' other value type throws.
                    Throw New Exception(agb.awqd(72844))
                End If
            End Sub

        End Class
        Partial Friend Class agk
            Friend awzq As String = ""
            Friend awzr As New ArrayList()

            '增强功能
            Friend awzs As Boolean = True        '修改显示标准样式
            Friend awzt As Boolean = True    '修改标签递增数量
            Friend awzu As Boolean          '更改圆/圆弧颜色
            Friend awzv As Boolean          '批量更改颜色
            Friend awzw As Boolean     '批量更改线型
            Friend awzx As String = ""     '同步属性的发射源和发射目标
            Friend awzy As String = ""      '发射源和发射目标模板
            Friend awzz As Boolean    '设置标记型号规格
            Friend axaa As Boolean          '分组布局元件标号，开关到连接器
            Friend axab As Boolean = True       '连接器导线绘制
            Friend axac As Boolean      '克隆含虚线的对象
            Friend axad As Boolean        '修改标记内容
            Friend axae As Boolean = True     '插入插头插座图标
            Friend axaf As Boolean        '克隆标记
            Friend axag As Boolean            '生成零件明细表
            Friend axah As Boolean      '插入多个-A-B-C零件编号
            Friend axai As String = ""        '编号表格模板
            Friend axaj As Boolean = True '排序到端子，按端子绘制导线和文本
            Friend axak As Boolean    '以连接点引出，绘制导线和文本
            Friend axal As Boolean        '增强帮助
            Friend axam As String = agb.awqd(72848)  '电力设置
            Friend axan As Boolean '支持表件

            Friend axao As Integer = 28             '导线默认线宽
            Friend axap As String = agh.agi.awxu      '默认高压电缆的线型
            Friend axaq As Integer = 5            '默认高压电缆的线宽
            Friend axar As Integer '虚线颜色
            Friend axas As Boolean '虚线更改颜色

            Friend axat As Boolean '粗实线 电线
            Friend axau As Integer = 31          '粗实线的线宽
            Friend axav As Boolean '粗实线 电缆
            ''' <summary>
            ''' Evaluated when the agk instance is created, so the default is one day after that
            ''' moment.
            ''' </summary>
            Friend axaw As DateTime = DateTime.Now.AddDays(1)      '维护期
            Friend axax As Boolean '粗实线 总线
            Friend axay As Integer = 20 '粗实线电缆的线宽
            Friend axaz As Boolean '细实线
            Friend axba As Integer = 10          '细实线的线宽
            Friend axbb As Boolean '保护线
            Friend axbc As Integer = 60          '保护线的线宽
            Friend axbd As Boolean        '虚线
            Friend axbe As Integer = 1          '虚线的线宽 
            Friend axbf As Boolean        '颜色（灰色）
            Friend axbg As Boolean = True       '黄区
            Friend axbh As Boolean = True        '仪表点
            Friend axbi As Boolean = True        '物件
            Friend axbj As Boolean = True        '多义
            Friend axbk As Boolean = True        '符号
            Friend axbl As Boolean = True        '电动机符号
            Friend axbm As Boolean = True      '绘制电箱、端子排
            Friend axbn As Boolean = True      '绘制供电
            Friend axbo As Boolean = True        '绘制导轨
            Friend axbp As Boolean = True     '绘制零件
            Friend axbq As Boolean = True        '绘制辅助
            Friend axbr As Boolean = True        '调整字高
            Friend axbs As Boolean         '标记（不重叠）
            Friend axbt As Boolean = True        '端子符号
            Friend axbu As Boolean = True     '布局标号
            Friend axbv As Boolean = True        '页码控制
            Friend axbw As String = agb.awqd(72852)   '小写b
            Friend axbx As String = agb.awqd(72856)   '小写c
            Friend axby As String = agb.awqd(72860)   '小写f
            Friend axbz As String = agb.awqd(72864)   '小写h
            Friend axca As String = agb.awqd(72868)   '小写k
            Friend axcb As String = agb.awqd(72872)      '小写e
            Friend axcc As String = agb.awqd(72876)      '小写g
            Friend axcd As String = agb.awqd(72880)   '小写s
            Friend axce As String = agb.awqd(72884)    '小写m
            Friend axcf As String = agb.awqd(72888)    '小写d
            Friend axcg As String = agb.awqd(72892)   '小写a
            Friend axch As Boolean = True                '标记型号规格（不重叠）
            Friend axci As Integer = 90                  '默认角度
            Friend axcj As String = ""                   '项目型号编码
            Friend axck As String = agb.awqd(72896)                        '电源符号

            Friend axcl As New Hashtable
            Friend Shared axcm As GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL

            ' Decrypt the specified string  
            Friend Function axcn(ByVal s As Byte()) As Boolean
                '检查并尝试注册
                Try
                    ' The blob layout is a 4-byte Int32 length n, then n bytes, then the rest of
                    ' the stream. For a 100-byte blob with n = 16, the parts are 16 and 80 bytes
                    ' long.
                    Dim fs As New MemoryStream(s)
                    Dim reader As New BinaryReader(fs)
                    fs.Position = 0
                    Dim len As Integer = reader.ReadInt32()
                    Dim key As Byte() = reader.ReadBytes(len)
                    ' The remaining length is computed from the bytes actually read, so a
                    ' too-large n gives a shorter first part and an empty second part instead of
                    ' an error.
                    Dim encryptString As Byte() = reader.ReadBytes(CInt((fs.Length - 4 - key.Length)))
                    reader.Close()
                    '内存流，IO流比较好
                    Dim iv As Byte() = awwf(agb.awqd(72512), 2048)
                    If awwg(iv, encryptString, key) Then
                        Return True
                    Else
                        Return False
                    End If
                Catch
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Reads one length-prefixed chunk: buf(ptr) holds the length n, the next n bytes are
            ''' copied, and ptr moves past them. With ptr = 0 and buf = {3, x, y, z}, the result is
            ''' {x, y, z} and ptr becomes 4. A length byte of 0 gives an empty array and advances
            ''' ptr by 1.
            ''' </summary>
            Private Shared Function axco(ByRef ptr As Integer, ByVal buf As Byte()) As Byte()
                Dim bs As Byte() = New Byte(CInt(buf(ptr)) - 1) {}
                Array.Copy(buf, ptr + 1, bs, 0, bs.Length)
                ptr = ptr + 1 + bs.Length
                Return bs
            End Function
        End Class

    End Class

End Namespace
