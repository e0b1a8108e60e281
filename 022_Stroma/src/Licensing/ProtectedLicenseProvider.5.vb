' Verifies signed license blobs and turns their payload into a set of fields. On the first
' verification, key material is read from an embedded resource, decrypted in CBC mode and split
' into LargeNumber parts. Those parts are kept in a shared LicenseKeyTable that VerifySignature
' checks against. A blob is an Int32 signature length, the signature, then a UTF-16 payload.
' ParseSettings verifies the blob first, then reads the payload as alternating key|value tokens
' and assigns the matching field, with every failure caught and reported as False rather than
' thrown.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Text

Namespace Licensing
Partial Friend Class ProtectedLicenseProvider
    Inherits LicenseProvider

#Region "Licensing"

    Partial Friend Class LicenseData2


        ' instance (variables)

        Friend Items As Collections.ArrayList

        ''' <summary>
        ''' ParseSettings fills the Boolean flags through MatchesToken, strings through
        ''' DecodeBase64Text, counts through ParseInt and ExpiryDate through ParseDate. A field
        ''' whose key is absent from a payload keeps the value it already had, because parsing never
        ''' resets these fields.
        ''' </summary>
        Friend AllowOffline, AllowRemote, ShowNotice, IsTrial, IsLifetime As Boolean
        Friend ProductName, ProductVersion As String
        Friend AllowExport, AllowPrint, AllowEmbedding, AllowRedistribution, RequiresActivation, AllowNetworkUse, AllowMultiUser, AllowReports, AllowPlugins As Boolean
        Friend SupportEmail As String
        Friend CanUpgrade, CanDowngrade, HasWatermark As Boolean
        Friend LicenseeName As String
        Friend IsSubscription As Boolean
        Friend MaxUsers As Integer
        Friend CompanyName As String
        Friend MaxDevices, GracePeriodDays As Integer
        Friend AllowScripting, AllowCloudSync As Boolean
        Friend MaxSessions As Integer
        Friend AllowBackup As Boolean
        Friend ExpiryDate As Date
        Friend AllowUpdates As Boolean
        Friend TrialDays As Integer
        Friend AllowImport As Boolean
        Friend MaxProjects As Integer
        Friend AllowApi As Boolean
        Friend MaxRecords As Integer
        Friend AllowSharing As Boolean
        Friend MaxFileSize As Integer
        ''' <summary>
        ''' AllowLogging is forced to False at the end of ParseSettings whenever AllowCloudSync,
        ''' AllowBackup, AllowUpdates, AllowImport, AllowApi or AllowSharing is True, whatever value
        ''' the payload gave it.
        ''' </summary>
        Friend AllowLogging, AllowTelemetry, AllowThemes, AllowLocalization, AllowCustomFields, AllowAutomation, AllowWebhooks, AllowSso, AllowAudit, AllowArchive, AllowExtensions, AllowOffice, AllowCharts, AllowFormulas, AllowSnapshots, AllowSearch, AllowEncryption As Boolean
        Friend LicenseKey, OwnerEmail, SerialNumber, ActivationCode, ReleaseChannel, SupportUrl, UpgradeUrl, BuildId, ProductCode, ProductKey, SignatureText As String
        Friend IsDemo As Boolean
        Friend DemoLimit As Integer
        Friend ValidationServer, FallbackServer As String

        ''' <summary>
        ''' Filled from one nested payload entry whose decoded text is itself a key|value list, and
        ''' cleared at the start of every ParseSettings call together with Items.
        ''' </summary>
        Friend [Overrides] As Collections.Hashtable

        ' shared
        Friend Shared Cache As LicenseKeyTable


        ''' <summary>
        ''' Returns True only when licenseBytes splits into a length-prefixed signature and payload
        ''' and VerifySignature accepts that pair against the shared Cache. Cache is built on the
        ''' first call and reused by every later call from any instance.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)> _
        Friend Shared Function VerifyLicense(ByVal licenseBytes() As Byte) As Boolean

            ' These locals serve only the one-time key loading block; the blob itself is read with
            ' separate locals further down.
            Dim reader As BinaryReader, encrypted() As Byte, key() As Byte, iv() As Byte, algorithm As SymmetricAlgorithm, decryptor As ICryptoTransform, output As MemoryStream, decryptingStream As CryptoStream, decrypted() As Byte, offset As Integer

            Try

                Try

                    ' Key loading runs only while Cache is Nothing, so after it is assigned later
                    ' calls go straight to reading the blob. Any exception during loading is
                    ' absorbed by the inner Catch, and verification then continues with whatever
                    ' Cache holds.
                    If Cache Is Nothing Then

                        ' The resource stream comes from the assembly of the type resolved from
                        ' the handle, under the name returned by ResourceCrypto.GetString(632),
                        ' and the whole stream is read into encrypted.
                        reader = New BinaryReader(Type.GetTypeFromHandle(j.TypeHandles.ResolveTypeHandle(&H200002F)).Assembly.GetManifestResourceStream(d.ResourceCrypto.GetString(632)))
                        reader.BaseStream.Position = 0

                        encrypted = reader.ReadBytes(CInt(reader.BaseStream.Length))

                        ' Decryption key and IV (placeholders)
                        key = New Byte(31) {}

                        ' The key buffer is 32 bytes and the IV 16 bytes; if the algorithm rejects
                        ' those sizes CreateDecryptor throws, and the inner Catch ends key
                        ' loading.
                        iv = New Byte(15) {}

                        algorithm = d.ResourceCrypto.CreateAlgorithm()
                        ' Only the cipher mode is set after creation; padding stays at whatever
                        ' the returned algorithm uses.
                        algorithm.Mode = CipherMode.CBC

                        decryptor = algorithm.CreateDecryptor(key, iv)

                        output = New MemoryStream
                        decryptingStream = New CryptoStream(output, decryptor, CryptoStreamMode.Write)
                        decryptingStream.Write(encrypted, 0, encrypted.Length)
                        ' FlushFinalBlock pushes the last padded block through the decryptor;
                        ' without it output would lack the final block, and bad padding surfaces
                        ' here as a CryptographicException caught by the inner Catch.
                        decryptingStream.FlushFinalBlock()
                        ' The bytes are copied out with ToArray before any stream is closed, so
                        ' decrypted stays usable after the Close calls.
                        decrypted = output.ToArray()

                        output.Close()
                        decryptingStream.Close()
                        reader.Close()

                        Cache = New LicenseKeyTable(1024)
                        offset = 0
                        ' The same offset variable is handed to every ReadKeyPart call, and the
                        ' parts are taken from decrypted in fixed order, so reordering these lines
                        ' changes which bytes each KeyPart receives.
                        Cache.KeyPart1 = New LargeNumber(ReadKeyPart(offset, decrypted))
                        Cache.KeyPart2 = New LargeNumber(ReadKeyPart(offset, decrypted))

                        ' Parts three to eight are read only when more than one byte lies past
                        ' offset after the first two parts. With 300 decrypted bytes and offset
                        ' 260 they are read; with offset 299 the test 299 < 299 fails and those
                        ' parts are not assigned.
                        If offset < decrypted.Length - 1 Then
                            Cache.KeyPart3 = New LargeNumber(ReadKeyPart(offset, decrypted))
                            Cache.KeyPart4 = New LargeNumber(ReadKeyPart(offset, decrypted))
                            Cache.KeyPart5 = New LargeNumber(ReadKeyPart(offset, decrypted))
                            Cache.KeyPart6 = New LargeNumber(ReadKeyPart(offset, decrypted))
                            Cache.KeyPart7 = New LargeNumber(ReadKeyPart(offset, decrypted))
                            Cache.KeyPart8 = New LargeNumber(ReadKeyPart(offset, decrypted))
                        End If

                    End If

                Catch : End Try

                ' A null blob is rejected after key loading, so even a first call that returns
                ' False here still builds Cache.
                If licenseBytes Is Nothing Then
                    Return False
                End If

                Dim stream As New MemoryStream(licenseBytes)
                Dim streamReader As New BinaryReader(stream)
                stream.Position = 0
                ' A BinaryReader Int32 (little-endian) gives the signature length, followed by
                ' that many signature bytes. For a 100-byte blob whose Int32 is 64, the signature
                ' is bytes 4 to 67 and the payload is the remaining 100 - 4 - 64 = 32 bytes. A
                ' negative length makes ReadBytes throw, and a blob under 4 bytes makes ReadInt32
                ' throw; both end in the outer Catch returning False.
                Dim signature() As Byte = streamReader.ReadBytes(streamReader.ReadInt32)
                ' signature.Length is the count actually read, so a declared length larger than
                ' the blob gives a shorter signature and an empty payload instead of a negative
                ' count.
                Dim payload() As Byte = streamReader.ReadBytes(CInt((stream.Length - 4 - signature.Length)))
                streamReader.Close()

                If VerifySignature(Cache, payload, signature) Then
                    Return True
                Else
                    Return False
                End If

            Catch : Return False : End Try

        End Function


        ' instance

        <MethodImpl(MethodImplOptions.NoInlining)> _
        Friend Function ParseSettings(ByVal data() As Byte) As Boolean

            ' Returns False when verification fails or any step throws, True otherwise. If an
            ' exception occurs partway through the loop, fields assigned before it keep their new
            ' values even though the result is False.
            Try

                ' The blob is verified first and then split again with the identical layout, so
                ' the payload parsed below is the same byte range VerifyLicense passed to
                ' VerifySignature.
                If Not VerifyLicense(data) Then
                    Return False
                End If

                Dim stream As MemoryStream = New MemoryStream(data)
                Dim reader As BinaryReader = New BinaryReader(stream)
                stream.Position = 0
                Dim signature As Byte() = reader.ReadBytes(reader.ReadInt32)
                Dim payload As Byte() = reader.ReadBytes(CInt((stream.Length - 4 - signature.Length)))
                reader.Close()
                ' The payload is decoded as UTF-16 little-endian text, two bytes per character,
                ' matching how keys and values are expected to be encoded.
                Dim text As String = Encoding.Unicode.GetString(payload, 0, payload.Length)

                ' Only Items and Overrides are emptied here; scalar fields are overwritten only by
                ' keys present in this payload.
                Items.Clear()
                [Overrides].Clear()

                ' Tokens at even positions are keys and the following odd token is the value.
                ' Integer division drops an unpaired last token: "A|1|B|2|C" gives 5 tokens, 5 \ 2
                ' = 2 pairs, and "C" is ignored. The text is split again on each access, so a
                ' value holding a literal | shifts every later pair.
                For index As Int32 = 0 To text.Split("|"c).Length \ 2 - 1

                    ' Each key is compared with a string from ResourceCrypto.GetString. A key
                    ' matching no Case is skipped, and a key that appears twice leaves the later
                    ' value in place.
                    Select Case text.Split("|"c)(index * 2)

                        Case d.ResourceCrypto.GetString(636)
                            IsTrial = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(640)
                            IsLifetime = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(644)
                            ProductName = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(648)
                            ProductVersion = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(652)
                            AllowExport = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(656)
                            AllowOffline = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(660)
                            AllowRemote = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(664)
                            ShowNotice = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(668)
                            AllowPrint = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(672)
                            AllowEmbedding = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(676)
                            AllowRedistribution = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(680)
                            AllowNetworkUse = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(684)
                            AllowMultiUser = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(688)
                            AllowReports = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(692)
                            AllowPlugins = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(696)
                            SupportEmail = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(700)
                            RequiresActivation = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(704)
                            CanUpgrade = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(708)
                            CanDowngrade = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(712)
                            HasWatermark = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(716)
                            LicenseeName = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(720)
                            IsSubscription = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(724)
                            ' ParseInt's result is stored as returned; if ParseInt throws, the
                            ' outer Catch ends parsing and the method returns False.
                            MaxUsers = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(728)
                            CompanyName = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(732)
                            MaxDevices = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(736)
                            GracePeriodDays = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(740)
                            AllowScripting = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(744)
                            AllowCloudSync = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(748)
                            MaxSessions = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(752)
                            AllowBackup = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(756)
                            ' ExpiryDate takes whatever ParseDate returns, and an exception from
                            ' ParseDate makes ParseSettings return False.
                            ExpiryDate = ParseDate(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(760)
                            AllowUpdates = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(764)
                            TrialDays = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(768)
                            AllowImport = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(772)
                            MaxProjects = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(776)
                            AllowApi = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(780)
                            MaxRecords = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(784)
                            AllowSharing = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(788)
                            MaxFileSize = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(792)
                            AllowLogging = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(796)
                            AllowTelemetry = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(800)
                            AllowThemes = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(804)
                            AllowLocalization = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(808)
                            AllowCustomFields = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(812)
                            AllowAutomation = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(816)
                            AllowWebhooks = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(820)
                            AllowSso = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(824)
                            AllowAudit = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(828)
                            AllowExtensions = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(832)
                            AllowOffice = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(836)
                            AllowCharts = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(840)
                            AllowFormulas = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(844)
                            AllowSnapshots = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(848)
                            AllowEncryption = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(852)
                            AllowSearch = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(856)
                            AllowArchive = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(860)
                            LicenseKey = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(864)
                            OwnerEmail = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(868)
                            SerialNumber = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(872)
                            ActivationCode = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(876)
                            ReleaseChannel = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(880)
                            SupportUrl = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(884)
                            BuildId = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(888)
                            ProductCode = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(892)
                            ProductKey = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(896)
                            SignatureText = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(900)
                            UpgradeUrl = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(904)
                            IsDemo = MatchesToken(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(908)
                            DemoLimit = ParseInt(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(912)
                            ValidationServer = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(916)
                            FallbackServer = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))

                        Case d.ResourceCrypto.GetString(920)

                            ' The value is Base64-decoded into a second key|value list, paired the
                            ' same way: even tokens are keys, odd tokens values, and an unpaired
                            ' last token is dropped.
                            Dim overridesText As String = DecodeBase64Text(text.Split("|"c)(index * 2 + 1))
                            For pairIndex As Int32 = 0 To overridesText.Split("|"c).Length \ 2 - 1
                                ' In each key and value, every occurrence of
                                ' ResourceCrypto.GetString(924) is replaced by
                                ' ResourceCrypto.GetString(560) before insertion. Hashtable.Add
                                ' throws on a key already present, so a repeated override key ends
                                ' parsing with False.
                                [Overrides].Add(overridesText.Split("|"c)(pairIndex * 2).Replace(d.ResourceCrypto.GetString(924), d.ResourceCrypto.GetString(560)), overridesText.Split("|"c)(pairIndex * 2 + 1).Replace(d.ResourceCrypto.GetString(924), d.ResourceCrypto.GetString(560)))
                            Next


                    End Select
                Next

                ' This runs after all pairs are processed, so it overrides any AllowLogging value
                ' from the payload. With AllowApi and AllowLogging both True in the payload,
                ' AllowLogging ends up False.
                If AllowCloudSync Or AllowBackup Or AllowUpdates Or AllowImport Or AllowApi Or AllowSharing Then
                    AllowLogging = False
                End If

            Catch : Return False : End Try

            ' Reached only when verification passed and every pair was handled without an
            ' exception.
            Return True

        End Function


    End Class

#End Region

End Class
End Namespace
