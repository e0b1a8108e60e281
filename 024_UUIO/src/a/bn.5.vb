' Checks and reads a signed license blob laid out as a four-byte length, then that many signature
' bytes, then the payload. LoadPhase1 decrypts an embedded resource once into the shared bdi
' object. It then hands the payload and signature to bn.axc and returns its answer. ParseContent
' reads the same layout, decodes the payload as UTF-16 text and fills the class's fields from
' pipe-separated key/value pairs, using CheckNewCode and GetMonCard to turn single values into a
' Boolean or an Integer. Both top-level methods report failures as False rather than throwing.
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Namespace a
    Partial Friend Class bn
        Inherits System.ComponentModel.LicenseProvider

        Partial Friend Class bq

            ''' <summary>
            ''' Returns True only when bn.axc accepts the payload against its signature using the
            ''' dictionary in bdi. A Nothing file, a malformed layout or any exception gives False.
            ''' </summary>
            Friend Shared Function LoadPhase1(ByVal File As Byte()) As Boolean
                Dim binaryReaderLicense As BinaryReader
                Dim cipherText As Byte()
                Dim Key As Byte()
                Dim Vector As Byte()
                Dim Cipher As SymmetricAlgorithm
                Dim desa64 As ICryptoTransform
                Dim ms64 As MemoryStream
                Dim EncryptStream As CryptoStream
                Dim TransformedContent As Byte()
                Dim index As Integer
                Dim streamLicense As MemoryStream
                Dim reader As BinaryReader
                Dim signature As Byte()
                Dim data As Byte()

                Try
                    Try
                        ' The dictionary is decrypted once and kept in the shared bdi, so later
                        ' calls go straight to verification. Failures here are swallowed by the
                        ' inner Catch and verification still runs. If the failure comes before bdi
                        ' is assigned, bdi stays Nothing and the next call tries the load again.
                        If bdi Is Nothing Then
                            ' DECRYPT DICTIONARY
                            binaryReaderLicense = New BinaryReader(GetType(bn).Assembly.GetManifestResourceStream(d.bg.aqt(2676)))
                            ' Rewinds first so the whole resource is read, in one call sized by
                            ' the stream length.
                            binaryReaderLicense.BaseStream.Position = 0
                            cipherText = binaryReaderLicense.ReadBytes(CInt(binaryReaderLicense.BaseStream.Length))

                            ' placeholder key and vector
                            Key = New Byte(31) {}
                            ' The key is 32 bytes and the vector 16. These sizes must suit the
                            ' algorithm returned by d.bg.aqp, or CreateDecryptor throws and the
                            ' inner Catch skips the dictionary load.
                            Vector = New Byte(15) {}

                            Cipher = d.bg.aqp()
                            ' The mode is set before the decryptor is created, because the
                            ' transform takes the algorithm's settings at creation time.
                            Cipher.Mode = CipherMode.CBC

                            desa64 = Cipher.CreateDecryptor(Key, Vector)

                            ms64 = New MemoryStream
                            ' Decryption works by writing the ciphertext into a CryptoStream in
                            ' Write mode, so the plaintext collects in ms64.
                            EncryptStream = New CryptoStream(ms64, desa64, CryptoStreamMode.Write)

                            EncryptStream.Write(cipherText, 0, cipherText.Length)
                            ' FlushFinalBlock transforms the last block and applies the
                            ' algorithm's padding mode. Without it the tail of the plaintext would
                            ' be missing from ms64, and a padding mismatch would not raise here.
                            EncryptStream.FlushFinalBlock()

                            ' The plaintext is copied out before the streams are closed.
                            TransformedContent = ms64.ToArray()
                            ms64.Close()
                            EncryptStream.Close()

                            binaryReaderLicense.Close()

                            bdi = New bn.GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL(1024)
                            index = 0
                            ' bdk is given the shared index and the decrypted bytes for every
                            ' member. Each value comes from the next call in sequence, so the
                            ' order of these assignments matters.
                            bdi.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = New bn.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(bdk(index, TransformedContent))
                            bdi.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = New bn.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(bdk(index, TransformedContent))
                            ' After the first two values, the other six are read only while index
                            ' is still short of the last byte. With shorter decrypted content,
                            ' only the first two members of bdi are set.
                            If index < (TransformedContent.Length - 1) Then
                                bdi.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = New bn.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(bdk(index, TransformedContent))
                                bdi.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = New bn.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(bdk(index, TransformedContent))
                                bdi.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = New bn.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(bdk(index, TransformedContent))
                                bdi.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = New bn.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(bdk(index, TransformedContent))
                                bdi.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = New bn.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(bdk(index, TransformedContent))
                                bdi.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = New bn.HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(bdk(index, TransformedContent))
                            End If
                        End If
                    Catch
                    End Try

                    ' This check comes after the dictionary load, so a Nothing file still triggers
                    ' the one-time decryption.
                    If File Is Nothing Then Return False

                    ' VERIFY CONTENT
                    streamLicense = New MemoryStream(File)
                    reader = New BinaryReader(streamLicense)
                    streamLicense.Position = 0

                    ' ReadInt32 takes the little-endian length prefix, and data is whatever
                    ' follows the signature. Example: a 100-byte file with prefix 64 gives a
                    ' 64-byte signature and 100 - 4 - 64 = 32 data bytes. If the prefix is larger
                    ' than what remains, the signature is shorter than stated and data comes out
                    ' empty. A negative prefix throws and ends as False.
                    signature = reader.ReadBytes(reader.ReadInt32())
                    data = reader.ReadBytes(CInt(streamLicense.Length - 4 - signature.Length))
                    reader.Close()

                    ' bn.axc decides validity from bdi, the payload and the signature. bdi is
                    ' passed as is, even if the load above left it Nothing.
                    If bn.axc(bdi, data, signature) Then
                        Return True
                    End If

                    Return False
                Catch
                    ' Any exception in reading or verifying the blob ends here as False.
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Fills the class's fields from the payload of a license blob and returns True unless
            ''' an exception occurs. It does not check the signature; only LoadPhase1 passes that to
            ''' bn.axc. On failure, fields and entries set before the exception keep their new
            ''' values.
            ''' </summary>
            Friend Function ParseContent(ByVal File As Byte()) As Boolean
                Dim ms As MemoryStream
                Dim reader As BinaryReader
                Dim signature As Byte()
                Dim data As Byte()
                Dim content As String
                Dim parts As String()
                Dim value As String
                Dim items As String()

                Try
                    ' DECRYPT & PARSE CONTENT
                    ms = New MemoryStream(File)
                    reader = New BinaryReader(ms)
                    ms.Position = 0

                    ' Same layout as in LoadPhase1. The signature is read only to move past it, so
                    ' data holds just the payload.
                    signature = reader.ReadBytes(reader.ReadInt32())
                    data = reader.ReadBytes(CInt(ms.Length - 4 - signature.Length))
                    reader.Close()

                    ' Encoding.Unicode decodes the payload as UTF-16 little-endian, two bytes per
                    ' character.
                    content = Encoding.Unicode.GetString(data, 0, data.Length)

                    ' ban and bdh are emptied first so entries from an earlier parse do not carry
                    ' over.
                    ban.Clear()
                    bdh.Clear()

                    ' parts alternates key and value. Example: A|x|B|y|C gives five parts and 5 \
                    ' 2 = 2 pairs, (A,x) and (B,y), and the unpaired C is ignored. Keys that match
                    ' no Case are skipped, and a repeated key overwrites the earlier value.
                    parts = content.Split("|"c)
                    For i As Integer = 0 To parts.Length \ 2 - 1
                        ' Each key is compared with a string from d.bg.aqt. The converter depends
                        ' on the target field: CheckNewCode gives a Boolean, GetMonCard an
                        ' Integer, and bdp or bdq whatever they return.
                        Select Case parts(i * 2)
                            Case d.bg.aqt(2680)
                                bar = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2684)
                                bas = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2688)
                                bat = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2692)
                                bau = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2696)
                                bav = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2700)
                                bao = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2704)
                                bap = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2708)
                                baq = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2712)
                                baw = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2716)
                                bax = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2720)
                                bay = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2724)
                                bba = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2728)
                                bbb = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2732)
                                bbc = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2736)
                                bbd = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2740)
                                bbe = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2744)
                                baz = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2748)
                                bbf = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2752)
                                bbg = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2756)
                                bbh = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2760)
                                bbi = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2764)
                                bbj = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2768)
                                ' A non-numeric or out-of-range value throws inside GetMonCard,
                                ' which ends the whole parse as False.
                                bbk = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2772)
                                bbl = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2776)
                                bbm = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2780)
                                bbn = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2784)
                                bbo = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2788)
                                bbp = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2792)
                                bbq = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2796)
                                bbr = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2800)
                                bbs = bdq(parts(i * 2 + 1))
                            Case d.bg.aqt(2804)
                                bbt = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2808)
                                bbu = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2812)
                                bbv = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2816)
                                bbw = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2820)
                                bbx = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2824)
                                bby = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2828)
                                bbz = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2832)
                                bca = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2836)
                                bcb = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2840)
                                bcc = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2844)
                                bcd = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2848)
                                bce = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2852)
                                bcf = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2856)
                                bcg = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2860)
                                bch = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2864)
                                bci = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2868)
                                bcj = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2872)
                                bcl = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2876)
                                bcm = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2880)
                                bcn = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2884)
                                bco = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2888)
                                bcp = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2892)
                                bcr = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2896)
                                bcq = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2900)
                                bck = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2904)
                                bcs = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2908)
                                bct = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2912)
                                bcu = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2916)
                                bcv = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2920)
                                bcw = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2924)
                                bcx = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2928)
                                bcz = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2932)
                                bda = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2936)
                                bdb = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2940)
                                bdc = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2944)
                                bcy = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2948)
                                bdd = CheckNewCode(parts(i * 2 + 1))
                            Case d.bg.aqt(2952)
                                bde = GetMonCard(parts(i * 2 + 1))
                            Case d.bg.aqt(2956)
                                bdf = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2960)
                                bdg = bdp(parts(i * 2 + 1))
                            Case d.bg.aqt(2964)
                                ' This key carries a nested list. bdp's result is split on the
                                ' same separator into pairs, and an unpaired last item is dropped
                                ' as in the outer loop.
                                value = bdp(parts(i * 2 + 1))
                                items = value.Split("|"c)
                                For j As Integer = 0 To items.Length \ 2 - 1
                                    ' In both key and value, one d.bg.aqt string is replaced by
                                    ' another before adding. If bdh rejects a duplicate key, the
                                    ' exception reaches the Catch and the parse returns False.
                                    bdh.Add(items(j * 2).Replace(d.bg.aqt(2968), d.bg.aqt(2608)), items(j * 2 + 1).Replace(d.bg.aqt(2968), d.bg.aqt(2608)))
                                Next
                        End Select
                    Next

                    ' This runs after the loop, so the result does not depend on key order. If any
                    ' of these six came out True, bcb is forced False even when its own key set it
                    ' True. Or on Booleans evaluates all six operands.
                    If bbp Or bbr Or bbt Or bbv Or bbx Or bbz Then
                        bcb = False
                    End If
                Catch
                    ' Earlier assignments are not rolled back, so the fields may hold a mix of new
                    ' and old values.
                    Return False
                End Try

                Return True
            End Function

            ''' <summary>
            ''' Returns True only when the value equals one fixed string from d.bg.aqt under VB's =
            ''' operator. Any other text, including the same text with extra spaces, gives False.
            ''' </summary>
            Friend Function CheckNewCode(ByVal NewCode As String) As Boolean
                If (NewCode = d.bg.aqt(1160)) Then
                    Return True
                End If

                Return False

            End Function

            ''' <summary>
            ''' Convert.ToInt32 parses under the current culture, and Nothing gives 0. Non-numeric
            ''' text throws FormatException and values outside the Int32 range throw
            ''' OverflowException; both are left to the caller.
            ''' </summary>
            Friend Function GetMonCard(ByVal Val As String) As Integer
                Return Convert.ToInt32(Val)
            End Function

        End Class

    End Class

End Namespace
